' Builds one accounting document from a run of consecutive FlexSource grid rows that share the
' same column-2 key, starting at row a. The first row fills the header slot Rows(0) and the
' form-level header fields: record key, dates, reference documents, side and payment flags. The
' following rows fill the VAT slots Rows(1) to Rows(9), and Rows(10) receives the counterpart
' account with the summed Part4 values. The totals are then checked against the document amount
' and SessionState.AppState.Increment, with OK/Cancel prompts where a check can be overridden,
' before ExportRecord is called with the document date. The function returns the index of the last
' row consumed, or -1 when the document is rejected, cancelled or not exported.
Namespace AccountingImport
    Partial Friend Class ImportForm
        Inherits Form

        ''' <summary>
        ''' a is the grid row where the document starts. The method returns p - 1, the last row
        ''' sharing its column-2 key, only after a successful ExportRecord; every rejection, cancel
        ''' or failed export returns -1. Form fields such as RecordKey, ShortCode, StartDate, the
        ''' reference labels and amounts, _reference, _operatorName and _resultNote are written as
        ''' side effects, so after a rejected document some of them may already hold the new
        ''' document's values.
        ''' </summary>
        Private Function ImportVatRows(ByVal a As Integer) As Integer
            ' The loop over flexCodIVA below moves filter.Id from row to row, and filter.MatchesId
            ' is the predicate passed to _detailRows.FindIndex.
            Dim filter As IdFilter = New IdFilter(Nothing)
            Dim k As Integer
            Dim importo As Decimal
            ' pos stays -1 unless ExportRecord succeeds at the end.
            Dim pos As Integer = -1
            Dim codintra As String
            Dim data1 As String
            Dim ContoClifo3 As String
            Dim Totale2 As Decimal
            Dim pCodiceIva As String
            Dim filtro2 As String
            Dim Filtro1 As String
            Dim ScadPag As String
            Dim ScadPag2 As String
            Dim tmpdoc As String
            Dim uu As Integer
            Dim data2 As String = ""
            Dim CliFo As String
            Dim contoControp As String = ""
            Dim matr As String
            Dim CodIva1 As String
            Dim matr2 As String
            Dim nRiga As Integer
            Dim TipoDocPa As String
            Dim codIvaBase As String
            Dim p As Integer
            Dim i1 As Integer = 0
            ' Resets all 11 slots, 0 to 10: slot 0 is the document header, 1 to 9 are the VAT
            ' lines and 10 is the counterpart line. VAT slots that no row fills keep these
            ' defaults and still take part in the sums further down.
            Do
                Rows(i1).Part1 = Space(7)
                Rows(i1).Part3 = ""
                Rows(i1).Part2 = Resources2.StringTable.GetString2(1580)
                Rows(i1).Part4 = Resources2.StringTable.GetString2(1580)
                Rows(i1).Part5 = Resources2.StringTable.GetString2(360)
                Rows(i1).Part7 = Space(14)
                _documentLines(i1) = ""
                i1 += 1
            Loop Until i1 > 10
            Dim codConto As String
            Dim m As Integer
            Dim pComboBase As Short
            Dim ccod As Boolean
            Dim importopozo As Decimal
            Dim totaleimponibile As Decimal
            Dim totalecondescrizione As Decimal
            Dim importoriga As Decimal
            Dim createst As Decimal
            Dim Totale3 As Decimal
            Dim myms As QuickMastro.DateFormatter
            Dim xLimit As Integer
            With FlexSource
                codIvaBase = ""
                pComboBase = -1
                TipoDocPa = Resources2.StringTable.GetString2(46)
                _sourceFileName = ""
                nRiga = 0
                StartDate = ""
                ' Description is the document key from row a; the scan stops at the first row
                ' whose column-2 text differs, so only consecutive rows are grouped.
                Description = Trim(.TextMatrix(a, _columnFlags(2)))
                ' If the scan runs past xLimit, the For loop leaves p at RowCount, so p - 1 is
                ' still the last row consumed.
                xLimit = .RowCount - 1
                For p = a To xLimit
                    matr2 = Trim(.TextMatrix(p, _columnFlags(2)))
                    If Description <> matr2 Then
                        ' In multi-line mode a document needs a header row plus at least one VAT
                        ' row. A key that changes right after row a (a = p - 1) means a single-row
                        ' document, which is rejected.
                        If (chkMultiLine.Checked = True And a = p - 1) Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(588184) & RecordKey & Resources2.StringTable.GetString2(588414), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            pos = -1
                            Return pos
                        End If
                        Exit For
                    End If
                    CodIva1 = UCase(Trim(.TextMatrix(p, .Cols - 1)))
                    ' Until a code qualifies, each pass overwrites pComboBase and _operatorName.
                    ' Because _operatorName is then still empty, the check right after aborts. In
                    ' practice the first row must carry a code starting with 1 for optFV or 2 for
                    ' optFA, and pComboBase ends up equal to a.
                    If codIvaBase = "" Then
                        If optFV.Checked = True Then
                            If Val(Mid(CodIva1, 1, 1)) = 1 Then codIvaBase = CodIva1
                        End If
                        If optFA.Checked = True Then
                            If Val(Mid(CodIva1, 1, 1)) = 2 Then codIvaBase = CodIva1
                        End If
                        pComboBase = CShort(p)
                        _operatorName = codIvaBase
                        _resultNote = UCase(Trim(.TextMatrix(p, _columnFlags(4))))
                    End If
                    If _operatorName = "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(588470) & matr2 & Resources2.StringTable.GetString2(45662) & _resultNote & Resources2.StringTable.GetString2(588610), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        pos = -1
                        Return pos
                    End If
                    ' The header branch runs once: on the row recorded in pComboBase, while no VAT
                    ' slot has been filled yet.
                    If pComboBase = p And nRiga = 0 Then
                        matr = .TextMatrix(p, _columnFlags(8))
                        _reference = matr
                        contoControp = _resultNote
                        If optFV.Checked = True Then
                            ' RecordKey uses ShortCode as it stands before ShortCode is reassigned
                            ' further down. For optFV the numeric key is formatted; otherwise the
                            ' key is padded or cut to exactly 10 characters, so "A12" becomes
                            ' "A12" followed by seven spaces.
                            RecordKey = ShortCode & Resources2.StringTable.GetString2(584) & Val(Description).ToString(Resources2.StringTable.GetString2(894)) & Space(8) & contoControp
                        Else
                            RecordKey = ShortCode & Resources2.StringTable.GetString2(584) & Mid(Description & Space(10), 1, 10) & Resources2.StringTable.GetString2(480) & contoControp
                        End If
                        CliFo = Resources2.StringTable.GetString2(54278)
                        myms = New QuickMastro.DateFormatter
                        ' A _columnFlags entry is -1 when that column is absent, which is why
                        ' every optional column is guarded this way.
                        If _columnFlags(19) > -1 Then
                            data2 = Trim(FlexSource.TextMatrix(p, _columnFlags(19)))
                            ' A valid date is written back into the grid in formatted form.
                            ' StartDate is rebuilt from characters 1-2, 4-5 and 7-10 of that form
                            ' with a separator between them, so the format must place its parts at
                            ' those positions.
                            If data2 <> "" And IsDate(data2) = True Then
                                data2 = myms.Format(data2, Resources2.StringTable.GetString2(1114))
                                .TextMatrix(p, _columnFlags(19)) = data2
                                StartDate = Mid(data2, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(data2, 4, 2) & Resources2.StringTable.GetString2(666) & Mid(data2, 7, 4)
                            End If
                        End If
                        FirstLabel = ""
                        FirstAmount = 0
                        SecondLabel = ""
                        SecondAmount = 0
                        ThirdLabel = ""
                        ThirdAmount = 0
                        FourthLabel = ""
                        FourthAmount = 0
                        ' Handles up to four reference documents, with date columns at
                        ' _columnFlags(22) to (25) and amount columns at (26) to (29). Without an
                        ' amount column, only the first reference falls back to the document
                        ' amount in column 7. A reference is stored only when its date is valid;
                        ' otherwise its label and amount stay cleared.
                        For uu = 1 To 4
                            If _columnFlags(21 + uu) > -1 Then
                                data2 = Trim(FlexSource.TextMatrix(p, _columnFlags(21 + uu)))
                                Dim importorifdoc As Decimal = 0
                                If _columnFlags(25 + uu) > -1 Then
                                    importorifdoc = Val(FlexSource.TextMatrix(p, _columnFlags(25 + uu)))
                                Else
                                    If uu = 1 Then importorifdoc = Val(Trim(.TextMatrix(p, _columnFlags(7))))
                                End If
                                If data2 <> "" And IsDate(data2) = True Then
                                    data2 = myms.Format(data2, Resources2.StringTable.GetString2(1090))
                                    .TextMatrix(p, _columnFlags(21 + uu)) = data2
                                    tmpdoc = Mid(data2, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(data2, 4, 2) & Resources2.StringTable.GetString2(666) & Mid(data2, 7, 4)
                                    If uu = 1 Then
                                        FirstLabel = tmpdoc
                                        FirstAmount = importorifdoc
                                    End If
                                    If uu = 2 Then
                                        SecondLabel = tmpdoc
                                        SecondAmount = importorifdoc
                                    End If
                                    If uu = 3 Then
                                        ThirdLabel = tmpdoc
                                        ThirdAmount = importorifdoc
                                    End If
                                    If uu = 4 Then
                                        FourthLabel = tmpdoc
                                        FourthAmount = importorifdoc
                                    End If
                                End If
                            End If
                        Next
                        ' CliFo is compared with _checksum to choose between two ShortCode values.
                        ' Without column 10, its default equals the first of those values.
                        If _columnFlags(10) > -1 Then
                            CliFo = UCase(Trim(.TextMatrix(a, _columnFlags(10))))
                        End If
                        If CliFo <> _checksum Then
                            ShortCode = Resources2.StringTable.GetString2(54278)
                        Else
                            ShortCode = Resources2.StringTable.GetString2(110500)
                        End If
                        ' TipoDocPa takes one of two values, and optFA swaps the pairing used for
                        ' optFV. With optFV and the first ShortCode it gets string 46; with optFA
                        ' and the same ShortCode it gets string 64. The header's Part6 below takes
                        ' the other value, so header and lines always sit on opposite sides.
                        If optFV.Checked = True Then
                            If ShortCode = Resources2.StringTable.GetString2(54278) Then
                                TipoDocPa = Resources2.StringTable.GetString2(46)
                            Else
                                TipoDocPa = Resources2.StringTable.GetString2(64)
                            End If
                        Else
                            If ShortCode = Resources2.StringTable.GetString2(54278) Then
                                TipoDocPa = Resources2.StringTable.GetString2(64)
                            Else
                                TipoDocPa = Resources2.StringTable.GetString2(46)
                            End If
                        End If
                        ' ScadPag2 defaults to string 360 and switches to string 106 only when
                        ' column 30 matches either of the two accepted values.
                        ScadPag2 = Resources2.StringTable.GetString2(360)
                        If _columnFlags(30) > -1 Then
                            ScadPag = UCase(Trim(.TextMatrix(a, _columnFlags(30))))
                            If ScadPag = Resources2.StringTable.GetString2(30576) Or ScadPag = Resources2.StringTable.GetString2(106) Then
                                ScadPag2 = Resources2.StringTable.GetString2(106)
                            End If
                        End If
                        ' Both filters compare against column 14, and an empty box disables its
                        ' check. The txtFiltroSplitPayment check runs second, so if both boxes
                        ' match, _sourceFileName ends as string 106.
                        Filtro1 = UCase(Trim(txtFiltroIVADIFF.Text))
                        filtro2 = UCase(Trim(txtFiltroSplitPayment.Text))
                        _sourceFileName = ""
                        If Filtro1 <> "" And _columnFlags(14) > -1 Then
                            If Filtro1 = UCase(Trim(.TextMatrix(a, _columnFlags(14)))) Then
                                _sourceFileName = Resources2.StringTable.GetString2(64)
                            End If
                        End If
                        If filtro2 <> "" And _columnFlags(14) > -1 Then
                            If filtro2 = UCase(Trim(.TextMatrix(a, _columnFlags(14)))) Then
                                _sourceFileName = Resources2.StringTable.GetString2(106)
                            End If
                        End If
                        ' importo is the document amount that every later balance and limit check
                        ' compares against.
                        importo = Val(Trim(.TextMatrix(p, _columnFlags(7))))
                        Rows(0).Part5 = ScadPag2
                        Rows(0).Part1 = _operatorName
                        If TipoDocPa = Resources2.StringTable.GetString2(64) Then
                            Rows(0).Part6 = Resources2.StringTable.GetString2(46)
                        Else
                            Rows(0).Part6 = Resources2.StringTable.GetString2(64)
                        End If
                        Rows(0).Part2 = Formatting.AmountFormatter.FormatDecimalPlaces(importo, 2)
                        Rows(0).Part3 = ""
                        Rows(0).Part4 = ""
                        _documentLines(0) = ""
                        _netTotal = 0
                        _grossTotal = 0
                        If _columnFlags(20) > -1 Then _netTotal = Val(Trim(.TextMatrix(p, _columnFlags(20))))
                        If _columnFlags(21) > -1 Then _grossTotal = Val(Trim(.TextMatrix(p, _columnFlags(21))))
                        nRiga = 1
                        ' When the header row also carries VAT data (column 17 present, or
                        ' single-line mode), stepping p back makes Next revisit the same row. On
                        ' that pass nRiga is 1, so the row lands in the VAT branch; without the
                        ' step the first VAT line would be lost.
                        If _columnFlags(17) > -1 Or chkMultiLine.CheckState = CheckState.Unchecked Then p = p - 1
                    Else
                        ScadPag2 = Resources2.StringTable.GetString2(360)
                        If _columnFlags(30) > -1 Then
                            ScadPag = UCase(Trim(.TextMatrix(p, _columnFlags(30))))
                            If ScadPag = Resources2.StringTable.GetString2(30576) Or ScadPag = Resources2.StringTable.GetString2(106) Then
                                ScadPag2 = Resources2.StringTable.GetString2(106)
                            End If
                        End If
                        ' With column 17 the code is taken unchanged from the second-to-last
                        ' column. Otherwise it comes from the last column, uppercased, and in
                        ' single-line mode txtCodDefault replaces it.
                        If _columnFlags(17) > -1 Then
                            CodIva1 = Trim(.TextMatrix(p, .Cols - 2))
                        Else
                            CodIva1 = UCase(Trim(.TextMatrix(p, .Cols - 1)))
                            If chkMultiLine.Checked = False Then CodIva1 = Trim(txtCodDefault.Text)
                        End If
                        ' Rows 1 to 9 are the only VAT slots; a tenth row would overwrite the
                        ' counterpart row 10, so the document stops the import as other errors do.
                        If nRiga > 9 Then
                            QuickMastro.MsgBoxOverrides.MsgBox("Il documento " & Description & " ha piu' di 9 righe IVA: importazione interrotta.", MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            pos = -1
                            Return pos
                        End If
                        Rows(nRiga).Part5 = ScadPag2
                        Rows(nRiga).Part1 = CodIva1
                        ' Part2 is column 5 formatted to two decimals, while Part4 keeps the raw
                        ' text of column 6. Both are later read back with Val.
                        Rows(nRiga).Part2 = Formatting.AmountFormatter.FormatDecimalPlaces(Val(Trim(.TextMatrix(p, _columnFlags(5)))), 2)
                        Rows(nRiga).Part4 = Trim(.TextMatrix(p, _columnFlags(6)))
                        If _columnFlags(15) > -1 Then Rows(nRiga).Part7 = .TextMatrix(p, _columnFlags(15))
                        pCodiceIva = ""
                        If _columnFlags(12) > -1 Then pCodiceIva = UCase(Trim(.TextMatrix(p, _columnFlags(12))))
                        ' Finds the account by scanning flexCodIVA rows 0 to 200 for a column-0
                        ' code equal to pCodiceIva. On a match, filter.Id holds that row for
                        ' FindIndex on _detailRows. A match with no detail entry keeps scanning,
                        ' and finding nothing falls back to txtCodIVADefault.
                        If pCodiceIva = "" Then
                            codConto = Trim(txtCodIVADefault.Text)
                        Else
                            codConto = ""
                            filter.Id = 0
                            Do
                                Dim codice As String = flexCodIVA.TextMatrix(filter.Id, 0).Trim()
                                If codice = pCodiceIva Then
                                    Dim indice As Integer = _detailRows.FindIndex(AddressOf filter.MatchesId)
                                    If Not (indice < 0) Then
                                        codConto = _detailRows(indice).AccountCode
                                        Exit Do
                                    End If
                                End If
                                filter.Id = filter.Id + 1
                            Loop While filter.Id <= 200
                            If codConto = "" Then codConto = Trim(txtCodIVADefault.Text)
                        End If
                        ' An empty account is tolerated only on the header row revisited by the
                        ' step-back, where p equals pComboBase. On any later row it stops the
                        ' import.
                        If codConto = "" And pComboBase < p Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(133664) & pCodiceIva & Resources2.StringTable.GetString2(133754), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                            pos = -1
                            Return pos
                        End If
                        Rows(nRiga).Part3 = codConto
                        ' _documentLines mirrors each slot's account. Slots left at "" are
                        ' excluded from the taxable total below.
                        _documentLines(nRiga) = codConto
                        nRiga = nRiga + 1
                    End If
                Next
                ' Totale3 sums Part4 and Totale2 sums Part2 over all nine VAT slots. Every slot,
                ' used or not, gets the lines' TipoDocPa.
                Totale3 = 0
                Totale2 = 0
                For m = 1 To 9
                    Rows(m).Part6 = TipoDocPa
                    Totale3 = Totale3 + Val(Rows(m).Part4)
                    Totale2 = Totale2 + Val(Rows(m).Part2)
                Next
                ContoClifo3 = ""
                ContoClifo3 = _libraryPath
                ' The counterpart account depends on the column-14 filter result and the side.
                ' With the string 64 result, optFV takes _indexFile and otherwise _invoiceDate.
                ' Without it, optFA takes _supplierName and otherwise _libraryPath.
                If _sourceFileName = Resources2.StringTable.GetString2(64) Then
                    If optFV.Checked = True Then
                        ContoClifo3 = _indexFile
                    Else
                        ContoClifo3 = _invoiceDate
                    End If
                Else
                    If optFA.Checked = True Then
                        ContoClifo3 = _supplierName
                    Else
                        ContoClifo3 = _libraryPath
                    End If
                End If
                ' Slot 10's amount is the sum of the Part4 values; for example, lines with Part4
                ' 22.00 and 4.40 give 26.40.
                Rows(10).Part1 = ContoClifo3
                Rows(10).Part6 = TipoDocPa
                Rows(10).Part2 = Formatting.AmountFormatter.FormatDecimalPlaces(Totale3, 2)
                Rows(10).Part3 = ""
                Rows(10).Part4 = Resources2.StringTable.GetString2(1580)
                _documentLines(10) = ""
                ' A mismatch between the document amount and the sum of both columns only asks for
                ' confirmation; choosing OK continues with the unbalanced figures.
                If Totale2 + Totale3 <> importo Then
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(588838) & Str(importo) & Resources2.StringTable.GetString2(588922) & Str(Totale2 + Totale3) & Resources2.StringTable.GetString2(589026) & RecordKey & Resources2.StringTable.GetString2(1866) & _operatorName & Resources2.StringTable.GetString2(45662) & _resultNote, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        pos = -1
                        Return pos
                    End If
                End If
                totaleimponibile = 0
                totalecondescrizione = 0
                ccod = False
                For m = 1 To 9
                    ' Each VAT amount must not exceed SessionState.AppState.Increment. The first
                    ' one that does stops the import with no option to continue.
                    If Val(Rows(m).Part2) > SessionState.AppState.Increment Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & Str(SessionState.AppState.Increment) & Resources2.StringTable.GetString2(134226), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        pos = -1
                        Return pos
                    End If
                    ' totaleimponibile adds Part4 only where the slot's account reads as a
                    ' non-zero number through Val, so a blank or non-numeric account leaves that
                    ' Part4 out. totalecondescrizione adds every Part2.
                    If Val(_documentLines(m)) <> 0 Then totaleimponibile = totaleimponibile + Val(Rows(m).Part4)
                    totalecondescrizione = totalecondescrizione + Val(Rows(m).Part2)
                    If Trim(Rows(m).Part1) <> "" Then
                        ccod = True
                    End If
                Next
                ' ccod shows whether any VAT slot received a code in Part1. The initial seven
                ' spaces trim to empty, so a document with no filled slot reaches this prompt.
                If ccod = False Then
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(589040) & Description & Resources2.StringTable.GetString2(589164) & RecordKey & Resources2.StringTable.GetString2(1866) & _operatorName & Resources2.StringTable.GetString2(45662) & _resultNote, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        pos = -1
                        Return pos
                    End If
                End If

                ' An oversize document amount sets pos to -1 and skips the export, ending at the
                ' final Return rather than returning early.
                If importo > SessionState.AppState.Increment Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & Str(SessionState.AppState.Increment) & Resources2.StringTable.GetString2(134226), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    pos = -1
                Else
                    _importTotal = totaleimponibile
                    _balanceTotal = totalecondescrizione
                    ' Repairs rounding when the two totals do not add up to importo and
                    ' totaleimponibile differs from Totale3. A difference under 0.08 is absorbed
                    ' silently. Example: Totale3 100.00 and totaleimponibile 99.95 give createst
                    ' 0.05, and in the header branch Rows(0).Part2 of 122.00 becomes 121.95.
                    ' Larger differences need confirmation.
                    If Math.Round((totaleimponibile + totalecondescrizione), 2) <> Math.Round(importo, 2) Then
                        If Math.Round(totaleimponibile, 2) <> Math.Round(Totale3, 2) Then
                            createst = Math.Round(Math.Round(Totale3, 2) - Math.Round(totaleimponibile, 2), 2)
                            If Math.Abs(createst) < 0.08 Then
                                If k > 0 Then
                                    importopozo = Math.Round(Val(Rows(k).Part4) + createst, 2)
                                    Rows(k).Part4 = Formatting.AmountFormatter.FormatDecimalPlaces(importopozo, 2)
                                Else
                                    importoriga = Math.Round(Val(Rows(0).Part2) - createst, 2)
                                    Rows(0).Part2 = Formatting.AmountFormatter.FormatDecimalPlaces(importoriga, 2)
                                End If
                            Else
                                ' Only this cancel path calls sx_CloseAll before returning -1.
                                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134280) & CStr(createst) & Resources2.StringTable.GetString2(134336) & Description & Resources2.StringTable.GetString2(480) & contoControp & Resources2.StringTable.GetString2(589294), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, Resources2.StringTable.GetString2(53912)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    pos = -1
                                    Return pos
                                End If
                            End If
                        End If
                    End If
                    ' data1 is the document date from row a. It falls back to _reference (column 8
                    ' of the header row) when missing or not a valid date.
                    data1 = Trim(.TextMatrix(a, _columnFlags(1)))
                    If data1 = "" Or IsDate(data1) = False Then
                        data1 = _reference
                    End If
                    ' Compares characters 7 to 10 of both values, the same slice StartDate uses as
                    ' its last field. A difference, or an empty date, asks for confirmation.
                    If data1 = "" Or Mid(data1, 7, 4) <> Mid(_reference, 7, 4) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(589438) & data1 & Resources2.StringTable.GetString2(589522) & _reference & Resources2.StringTable.GetString2(589580), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                            pos = -1
                            Return pos
                        End If
                    End If
                    ' _accountDescription defaults to string 360, and a column-11 match with
                    ' txtEXTRACEE or txtCEE selects another code. The txtCEE check runs second, so
                    ' it wins if both boxes hold the same text.
                    _accountDescription = Resources2.StringTable.GetString2(360)
                    If _columnFlags(11) > -1 Then
                        codintra = UCase(Trim(.TextMatrix(a, _columnFlags(11))))
                        If codintra <> "" Then
                            If codintra = UCase(Trim(txtEXTRACEE.Text)) Then
                                _accountDescription = Resources2.StringTable.GetString2(396)
                            End If
                            If codintra = UCase(Trim(txtCEE.Text)) Then
                                _accountDescription = Resources2.StringTable.GetString2(58)
                            End If
                        End If
                    End If
                    ' At this point p is the first row of the next document, or RowCount when the
                    ' grid ended, so p - 1 is this document's last row. A False result from
                    ' ExportRecord leaves pos at -1.
                    If ExportRecord(data1) = True Then
                        pos = p - 1
                    End If
                End If
            End With
            Return pos
        End Function
    End Class
End Namespace
