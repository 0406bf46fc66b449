' Exports one imported accounting document into several Apollo tables, and returns False only when
' the next document number cannot be allocated. Unless the document date falls on or before a
' cut-off date, it picks a document type from the option buttons and Sequence. It derives the due
' month and the amounts from the fixed-width Rows buffer, then appends a header record to a temp
' table and updates a counter record. It then appends a registration record numbered one past the
' last. Depending on the source file name, the cache setting and the giro-conto check box, it may
' append a further record, post to the ledger and append offsetting entries, then save date
' entries. Each table is opened, positioned, filled with sx_Replace/sx_PutDouble and closed in
' turn, so the order of these calls matters.
Imports ApolloFormatting
Imports ClinicLedger
Imports CodeUtils
Imports Data
Imports Formatting
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace AccountingImport
    Partial Class ImportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Returns True when the document is blocked by the cut-off date, when the temp table
        ''' cannot be opened, or when a later step exits early. It returns False only when the first
        ''' allocation of a document number yields the limit string.
        ''' </summary>
        Private Function ExportRecord(ByVal dataDoc As String) As Boolean

            Dim dateFlag As Decimal
            Dim numRegReg As String
            Dim ritenuta As Decimal
            Dim totDoc As String
            Dim resBool As Boolean
            Dim c9 As String
            Dim c8 As String
            Dim c2A As String
            Dim nomeCampo2 As String
            Dim c7 As String
            Dim c6 As String
            Dim codAnagr As Integer
            Dim ultScad As Integer
            Dim nomeImporto As String
            Dim nomeCampo As String
            Dim c5 As String
            Dim c4 As String
            Dim c3 As String
            Dim c2 As String
            Dim c1 As String
            Dim do2Riga As Integer
            Dim oData As String
            Dim iData As String
            Dim un1 As String = ""
            Dim un2 As String = ""
            Dim tb3 As String = ""
            Dim imponibile As Decimal
            Dim d2RiepilogoIVA As Decimal
            Dim totImposta As Decimal
            Dim scorporoSpese As Decimal
            Dim totScorporoSpese As Decimal
            Dim impSpese2 As Decimal
            Dim codConto As String
            Dim matKey As String = ""
            Dim numScad As Integer
            Dim nextScadenza2 As String
            Dim calcDateScad2 As String
            Dim calcDateScad1 As String
            Dim dateOut As String
            Dim dateIn As String
            Dim dateScad4 As String
            Dim tipoDoc As String = ""
            Dim nextScadenza1 As String
            Dim numProgressivo As Integer
            Dim totScad As String
            Dim blocked As Short
            Dim impSpese1 As Decimal
            Dim totImponibile As Decimal
            Dim descrOut As String
            Dim tipoLast1 As String = ""

            ' The result starts as True, so every exit except the first number-limit check reports
            ' success.
            resBool = True
            Dim cp As UC_FLEXGRID.UC_DataGridView = FlexSource
            blocked = 0

            ' If a cut-off date is stored in _logText, any document dated on or before it is
            ' skipped and counted in _errorCount. For example, a cut-off of 31/12/2023 blocks a
            ' dataDoc of 31/12/2023 but not one of 01/01/2024.
            If _logText <> "" And blocked = 0 Then If CDate(dataDoc) <= CDate(_logText) Then blocked = 1
            _errorCount += blocked

            If blocked = 0 Then

                ' The document type comes from Sequence 1 to 4 and a separate set of strings for
                ' each option. Any other Sequence leaves tipoDoc empty.
                If optFV.Checked Then
                    Select Case Sequence
                        Case 1
                            tipoDoc = StringTable.GetString(132828)
                        Case 2
                            tipoDoc = StringTable.GetString(132836)
                        Case 3
                            tipoDoc = StringTable.GetString(132846)
                        Case 4
                            tipoDoc = StringTable.GetString(132856)
                    End Select
                Else
                    Select Case Sequence
                        Case 1
                            tipoDoc = StringTable.GetString(59224)
                        Case 2
                            tipoDoc = StringTable.GetString(59232)
                        Case 3
                            tipoDoc = StringTable.GetString(59242)
                        Case 4
                            tipoDoc = StringTable.GetString(59252)
                    End Select
                End If

                ' numProgressivo is reset to 0 before ParseModeCode gets it with tipoDoc. The
                ' value it holds afterwards feeds the stored progressive and ApplyMode.
                numProgressivo = 0
                ModeRouter.ParseModeCode(tipoDoc, numProgressivo)
                Dim rnd1 As New QuickMastro.DateFormatter
                ' The due date is moved forward by AppState.RoundingMode months only for the
                ' fourth FV document type. For example, a RoundingMode of 2 turns 20/12/2023 into
                ' 20/02/2024, and every other type keeps the document date.
                If AppState.RoundingMode > 0 And tipoDoc = StringTable.GetString(132856) Then
                    dateScad4 = CStr(DateAdd(DateInterval.Month, AppState.RoundingMode, CDate(rnd1.Format(dataDoc, StringTable.GetString(1090)))))
                Else
                    dateScad4 = dataDoc
                End If

                dateIn = _reference
                dateOut = dataDoc
                calcDateScad1 = dataDoc
                calcDateScad2 = dateScad4

                ' The dates are read as dd?mm?yyyy, with the month at characters 4-5 and the year
                ' at 7-10. A due date in a later year has 12 added to its month, so 15/11/2023
                ' with a due date of 15/02/2024 gives month 14 before formatting.
                If Val(Mid(dateScad4, 7, 4)) > Val(Mid(dataDoc, 7, 4)) Then
                    nextScadenza1 = (Val(Mid(dateScad4, 4, 2)) + 12).ToString(StringTable.GetString(498))
                Else
                    nextScadenza1 = Val(Mid(dateScad4, 4, 2)).ToString(StringTable.GetString(498))
                End If
                ' The year is taken from characters 7-10 of _reference.
                nextScadenza2 = Mid(_reference, 7, 4)

                numScad = 0

                matKey = _operatorName

                codConto = StringTable.GetString(360)
                codConto = _accountDescription
                ' Val makes a non-numeric row 0 amount count as 0.
                impSpese1 = CDec(Val(New String(Rows(0).Part2)))
                ' A zero net total or a -1 in column flag 20 clears both expense amounts.
                ' Otherwise _grossTotal is used when set, and if it is not, the remainder after
                ' the net total is used (ritenuta has not been assigned yet, so it counts as 0).
                If _netTotal = 0 Or _columnFlags(20) = -1 Then
                    impSpese2 = 0
                    totScorporoSpese = 0
                Else
                    impSpese2 = _netTotal
                    If _grossTotal <> 0 Then
                        totScorporoSpese = _grossTotal
                    Else
                        totScorporoSpese = impSpese1 - ritenuta - impSpese2
                    End If
                End If
                scorporoSpese = 0
                ' Because scorporoSpese is 0 here, a row 0 amount of 1220 with a net total of 220
                ' gives totImponibile 1000, totImposta 220 and imponibile 220.
                totImponibile = impSpese1 - (impSpese2 + scorporoSpese)
                totImposta = impSpese2 + scorporoSpese
                d2RiepilogoIVA = scorporoSpese
                imponibile = impSpese2
                ' The lookup key is the first 7 characters of row 0's first part.
                matKey = Mid(New String(Rows(0).Part1), 1, 7)

                ' The tertiary table is opened only for FindRecord, which fills tb3 and un2, and
                ' is closed straight after. un1 keeps the found value for the key builders and the
                ' later tag builders.
                BatchRunner.OpenReportTertiaryTable("", True)
                RecordLookup.FindRecord(matKey, tb3, un2, True)
                Apollo.ApolloAPI.sx_Close()
                un1 = un2
                If optFV.Checked Then
                    BuildCodeFromDescription()
                Else
                    BuildLookupKey(un1, tipoDoc)
                End If

                ' All the writes below happen only when the temp table opens. Otherwise the method
                ' falls through and returns True.
                If BatchRunner.OpenTempTable(StringTable.GetString(70), True) Then
                    ' The next document number is one past the value held by the last record in
                    ' the table.
                    Apollo.ApolloAPI.sx_GoBottom()
                    Dim numRegResult As String
                    Dim numRegTmp As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(134854))
                    totScad = AmountFormatter.NormalizeTextSafe(numRegTmp)
                    totScad = AmountFormatter.IncrementWithLimits(totScad)

                    ' When the increment reaches the limit string, every work area is closed and
                    ' the export fails with False before anything is appended.
                    If totScad = StringTable.GetString(30804) Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        resBool = False
                        Return resBool
                    End If

                    totDoc = AmountFormatter.FormatNumberText(totScad)

                    Apollo.ApolloAPI.sx_AppendBlank()

                    ' The separators are dropped from the dates, so 05/03/2024 becomes 05032024.
                    iData = Mid(dateIn, 1, 2) & Mid(dateIn, 4, 2) & Mid(dateIn, 7, 4)
                    oData = Mid(dateOut, 1, 2) & Mid(dateOut, 4, 2) & Mid(dateOut, 7, 4)

                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134854), 1024, ByteConverter.ToDefaultBytes(totDoc))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134866), 1024, ByteConverter.ToDefaultBytes(iData))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134882), 1024, ByteConverter.ToDefaultBytes(oData))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(132866), 1024, ByteConverter.ToDefaultBytes(RecordKey))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134900), 1024, ByteConverter.ToDefaultBytes(tipoDoc))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134916), 1024, ByteConverter.ToDefaultBytes(_accountDescription))

                    ' Rows 0-9 are each stored under a field name made of a prefix and the row
                    ' index. Mid(x & Space(n), 1, n) pads or cuts each part to exactly n
                    ' characters, giving 7+9+1+14+1 = 32 characters, so Part1 "ABC" becomes "ABC"
                    ' and four spaces.
                    For do2Riga = 0 To 9
                        c1 = Mid(New String(Rows(do2Riga).Part1) & Space(7), 1, 7)
                        c2 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(do2Riga).Part2), 9)) & Space(9), 1, 9)
                        c3 = Mid(New String(Rows(do2Riga).Part6) & Space(1), 1, 1)
                        c4 = Mid(New String(Rows(do2Riga).Part7) & Space(14), 1, 14)
                        c5 = Mid(New String(Rows(do2Riga).Part5) & Space(1), 1, 1)

                        nomeCampo = StringTable.GetString(134930) & Trim(Str(do2Riga))
                        ' A second field per row receives Part7 unpadded.
                        Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                        nomeImporto = StringTable.GetString(134940) & Trim(Str(do2Riga))
                        Apollo.ApolloAPI.sx_Replace(nomeImporto, 1024, ByteConverter.ToDefaultBytes(New String(Rows(do2Riga).Part7)))
                    Next

                    ' Row 10 goes to its own field, and its last character is a fixed string
                    ' rather than Part5.
                    c1 = Mid(New String(Rows(10).Part1) & Space(7), 1, 7)
                    c2 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(10).Part2), 9)) & Space(9), 1, 9)
                    c3 = Mid(New String(Rows(10).Part6) & Space(1), 1, 1)
                    c4 = Mid(New String(Rows(10).Part7) & Space(14), 1, 14)
                    c5 = StringTable.GetString(360)

                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134958), 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))

                    ' The stored progressive is numProgressivo less AppState.HeaderRowHeight.
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(134974), numProgressivo - AppState.HeaderRowHeight)

                    ' The appended record is committed before its work area is selected and
                    ' closed. The counter table opened next is a different work area.
                    Apollo.ApolloAPI.sx_Commit()
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_Close()

                    BatchRunner.RunUnorderedBatch(StringTable.GetString(70), True)
                    Apollo.ApolloAPI.sx_Go(1)

                    ' The counter in the first record is bumped and stamped with the current
                    ' date-time text. For example, 41 becomes 42, and Str writes it as " 42" with
                    ' a leading space.
                    ultScad = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString(134990))))
                    ultScad += 1
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134990), 1024, ByteConverter.ToDefaultBytes(Str(ultScad)))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))

                    Apollo.ApolloAPI.sx_Select(BatchRunner.SecondCursor2)
                    Apollo.ApolloAPI.sx_Close()

                    ' codAnagr starts at 0 and is checked after ApplyMode. A value of 3 ends the
                    ' export here with True, skipping the registration, the ledger and the date
                    ' entries.
                    codAnagr = 0

                    ModeRouter.ApplyMode(numProgressivo, codAnagr, StringTable.GetString(70))

                    If codAnagr = 3 Then
                        Apollo.ApolloAPI.sx_Close()
                        Return resBool
                    End If

                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_GoBottom()

                    ' The registration number is one past the last record's value: a stored 123
                    ' gives 124, which is then formatted with FormatNumber.
                    numRegResult = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(135010))
                    numRegReg = AmountFormatter.NormalizeText(numRegResult)

                    numRegReg = CStr(Val(numRegReg) + 1)
                    ' The same work area is selected again before the append, so the new record
                    ' goes into the registration table.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_AppendBlank()

                    iData = Mid(dateIn, 1, 2) & Mid(dateIn, 4, 2) & Mid(dateIn, 7, 4)
                    oData = Mid(dateOut, 1, 2) & Mid(dateOut, 4, 2) & Mid(dateOut, 7, 4)

                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(numRegReg)))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134854), 1024, ByteConverter.ToDefaultBytes(totDoc))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135022), 1024, ByteConverter.ToDefaultBytes(Description))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134866), 1024, ByteConverter.ToDefaultBytes(iData))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134882), 1024, ByteConverter.ToDefaultBytes(oData))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(132866), 1024, ByteConverter.ToDefaultBytes(RecordKey))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135036), 1024, ByteConverter.ToDefaultBytes(nextScadenza1))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135108), 1024, ByteConverter.ToDefaultBytes(nextScadenza2))

                    ' The net and gross expense amounts are stored as doubles, not as text.
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(135052), impSpese2)
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(135072), totScorporoSpese)

                    ' The source-file field is written only for the two recognised names and stays
                    ' blank for any other.
                    If _sourceFileName = StringTable.GetString(64) Then Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString(64)))
                    If _sourceFileName = StringTable.GetString(106) Then Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString(106)))

                    ' Only Part1, Part2 and Part6 of row 0 are kept for the registration record
                    ' (17 characters).
                    c1 = Mid(New String(Rows(0).Part1) & Space(7), 1, 7)
                    c2 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(0).Part2), 9)) & Space(9), 1, 9)
                    c3 = Mid(New String(Rows(0).Part6) & Space(1), 1, 1)
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135150), 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3))

                    ' Rows 1-9 here carry seven parts, 7+9+3+9+1+1+14 = 44 characters, plus a
                    ' 6-character document-line field per row.
                    For do2Riga = 1 To 9
                        c1 = Mid(New String(Rows(do2Riga).Part1) & Space(7), 1, 7)
                        c2 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(do2Riga).Part2), 9)) & Space(9), 1, 9)
                        c3 = Mid(Trim(New String(Rows(do2Riga).Part3)) & Space(3), 1, 3)

                        ' When both the document line and Part4 are numerically zero, Part4 is
                        ' stored as raw padded text instead of going through FormatCheckAmount. A
                        ' blank Part4 with an empty line therefore becomes nine spaces.
                        If Val(_documentLines(do2Riga)) = 0 And Val(New String(Rows(do2Riga).Part4)) = 0 Then
                            c4 = Mid(Trim(New String(Rows(do2Riga).Part4)) & Space(9), 1, 9)
                        Else
                            c4 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(do2Riga).Part4), 9)) & Space(9), 1, 9)
                        End If

                        c5 = Mid(New String(Rows(do2Riga).Part5) & Space(1), 1, 1)
                        c6 = Mid(New String(Rows(do2Riga).Part6) & Space(1), 1, 1)
                        c7 = Mid(New String(Rows(do2Riga).Part7) & Space(14), 1, 14)

                        nomeCampo = StringTable.GetString(134930) & Trim(Str(do2Riga))
                        Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5 & c6 & c7))

                        nomeCampo2 = StringTable.GetString(135162) & Trim(Str(do2Riga))
                        c2A = Mid(Trim(_documentLines(do2Riga)) & Space(6), 1, 6)
                        Apollo.ApolloAPI.sx_Replace(nomeCampo2, 1024, ByteConverter.ToDefaultBytes(c2A))
                    Next

                    Apollo.ApolloAPI.sx_Commit()
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()

                    ' For one source-file name, a further record is appended through ScanBetaTags.
                    ' It repeats the registration layout but leaves the document and registration
                    ' number fields blank.
                    If _sourceFileName = StringTable.GetString(64) Then
                        BatchRunner.ScanBetaTags(StringTable.GetString(70), True)
                        Apollo.ApolloAPI.sx_AppendBlank()
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135182), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(totScad)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135200), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))
                        ' The progressive is written here as text, while the header record stores
                        ' it as a double.
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135216), 1024, ByteConverter.ToDefaultBytes(CStr(numProgressivo - AppState.HeaderRowHeight)))

                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134854), 1024, ByteConverter.ToDefaultBytes(""))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135010), 1024, ByteConverter.ToDefaultBytes(""))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135022), 1024, ByteConverter.ToDefaultBytes(Description))

                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134866), 1024, ByteConverter.ToDefaultBytes(iData))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134882), 1024, ByteConverter.ToDefaultBytes(oData))

                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(132866), 1024, ByteConverter.ToDefaultBytes(RecordKey))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135036), 1024, ByteConverter.ToDefaultBytes(nextScadenza1))
                        ' The year again comes from characters 7-10 of dateIn, which holds
                        ' _reference.
                        nextScadenza2 = Mid(dateIn, 7, 4)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135108), 1024, ByteConverter.ToDefaultBytes(nextScadenza2))

                        c1 = Mid(New String(Rows(0).Part1) & Space(7), 1, 7)
                        c2 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(0).Part2), 9)) & Space(9), 1, 9)
                        c3 = Mid(New String(Rows(0).Part6) & Space(1), 1, 1)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135150), 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3))

                        ' Row 10 is written with the same 32-character layout as in the header
                        ' record.
                        c1 = Mid(New String(Rows(10).Part1) & Space(7), 1, 7)
                        c2 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(10).Part2), 9)) & Space(9), 1, 9)
                        c3 = Mid(New String(Rows(10).Part6) & Space(1), 1, 1)
                        c4 = Mid(New String(Rows(10).Part7) & Space(14), 1, 14)
                        c5 = StringTable.GetString(360)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134958), 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))

                        For do2Riga = 1 To 9
                            c1 = Mid(New String(Rows(do2Riga).Part1) & Space(7), 1, 7)
                            c2 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(do2Riga).Part2), 9)) & Space(9), 1, 9)
                            c3 = Mid(Trim(New String(Rows(do2Riga).Part3)) & Space(3), 1, 3)

                            If Val(_documentLines(do2Riga)) = 0 And Val(New String(Rows(do2Riga).Part4)) = 0 Then
                                c4 = Mid(Trim(New String(Rows(do2Riga).Part4)) & Space(9), 1, 9)
                            Else
                                c4 = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(Rows(do2Riga).Part4), 9)) & Space(9), 1, 9)
                            End If

                            c5 = Mid(New String(Rows(do2Riga).Part5) & Space(1), 1, 1)
                            c6 = Mid(New String(Rows(do2Riga).Part6) & Space(1), 1, 1)
                            c7 = Mid(New String(Rows(do2Riga).Part7) & Space(14), 1, 14)

                            nomeCampo = StringTable.GetString(134930) & Trim(Str(do2Riga))
                            Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5 & c6 & c7))

                            nomeCampo2 = StringTable.GetString(135162) & Trim(Str(do2Riga))
                            c2A = Mid(Trim(_documentLines(do2Riga)) & Space(6), 1, 6)
                            Apollo.ApolloAPI.sx_Replace(nomeCampo2, 1024, ByteConverter.ToDefaultBytes(c2A))
                        Next

                        ' Three amount fields are zeroed, and the fourth holds _balanceTotal plus
                        ' _importTotal.
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(492912), 0)
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(492932), 0)
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(492948), 0)
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(492972), _balanceTotal + _importTotal)

                        Apollo.ApolloAPI.sx_Commit()
                        Apollo.ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                        Apollo.ApolloAPI.sx_Close()
                    End If

                    ' Ledger posting and the giro-conto entries run only when
                    ' AppState.CacheMinutes is 4.
                    If AppState.CacheMinutes = 4 Then

                        ' The row 0 values are read again here, and ritenuta is taken from row
                        ' 10's amount.
                        matKey = Mid(New String(Rows(0).Part1) & Space(7), 1, 7)
                        impSpese1 = CDec(Val(New String(Rows(0).Part2)))
                        c8 = New String(Rows(0).Part6)
                        c9 = tipoDoc
                        ritenuta = CDec(Val(New String(Rows(10).Part2)))

                        If optFA.Checked Then
                            ' Padding codConto by one space makes an empty account code compare as
                            ' a space rather than an empty string. For FA documents whose account
                            ' code starts with either of two characters, ritenuta is zeroed and
                            ' the taxable amount recomputed: 1220 - (220 + 0 + 0) = 1000.
                            If Mid(codConto & Space(1), 1, 1) = StringTable.GetString(100) Or Mid(codConto & Space(1), 1, 1) = StringTable.GetString(58) Then
                                ritenuta = 0
                                totImponibile = impSpese1 - (imponibile + d2RiepilogoIVA + ritenuta)
                            End If
                        End If

                        ' The computed amounts and the header's document number totDoc are posted
                        ' to the ledger.
                        LedgerOperations.PostRecord(StringTable.GetString(135300), AppState.ClientNote, totDoc, c9, matKey, c8, totImponibile, ritenuta, totImposta, totScorporoSpese, d2RiepilogoIVA, imponibile, 0)

                        If chkGiroContoRitenute.CheckState = CheckState.Checked Then

                            ' The FV offsetting entry needs row 0's Part6 to match a given string,
                            ' visible totals, and a positive expense amount.
                            If optFV.Checked And New String(Rows(0).Part6) = StringTable.GetString(64) And AppState.IsVisibleTotals And (impSpese2 > 0 Or scorporoSpese > 0) Then
                                BatchRunner.OpenTempTable(StringTable.GetString(70), True)
                                Apollo.ApolloAPI.sx_GoBottom()
                                numRegTmp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(134854))
                                ' A new document number is allocated from the temp table exactly
                                ' as for the header.
                                totScad = AmountFormatter.NormalizeTextSafe(numRegTmp)
                                totScad = AmountFormatter.IncrementWithLimits(totScad)

                                ' At the limit, every work area is closed and the form itself is
                                ' closed. resBool is still True, so the caller sees success.
                                If totScad = StringTable.GetString(30804) Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    Me.Close()
                                    Return resBool
                                End If

                                ' The tag suffix is Sequence padded to two characters, so Sequence
                                ' 3 gives "3 ".
                                tipoLast1 = Mid(Trim(CStr(Sequence)) & Space(1), 1, 2)

                                descrOut = LedgerOperations.BuildPeriodTag(un1, Val(Description).ToString(StringTable.GetString(894)), tipoLast1, "")

                                Apollo.ApolloAPI.sx_AppendBlank()

                                ' totDoc links this entry back to the header document, while the
                                ' new number goes in the document field.
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(322432), 1024, ByteConverter.ToDefaultBytes(totDoc))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(totScad)))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134866), 1024, ByteConverter.ToDefaultBytes(iData))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134882), 1024, ByteConverter.ToDefaultBytes(oData))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(132866), 1024, ByteConverter.ToDefaultBytes(descrOut))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString(135234)))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString(360)))

                                ' The four legs share the 7+9+1+14+1 layout. The first two carry
                                ' impSpese2 with opposite markers (strings 46 and 64), and the
                                ' second uses AppState.BackupPath as its account part.
                                c1 = Mid(New String(Rows(0).Part1) & Space(7), 1, 7)
                                c2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(impSpese2, 9)) & Space(9), 1, 9)
                                c3 = StringTable.GetString(46)
                                c4 = Space(14)
                                c5 = StringTable.GetString(360)
                                nomeCampo = StringTable.GetString(135150)
                                Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135248), 1024, ByteConverter.ToDefaultBytes(""))

                                c1 = AppState.BackupPath
                                c2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(impSpese2, 9)) & Space(9), 1, 9)
                                c3 = StringTable.GetString(64)
                                c4 = Space(14)
                                c5 = StringTable.GetString(360)
                                nomeCampo = StringTable.GetString(135268)
                                Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135280), 1024, ByteConverter.ToDefaultBytes(""))

                                ' The third and fourth legs carry scorporoSpese only when it is
                                ' positive. Otherwise they hold blank account and amount parts but
                                ' keep their markers.
                                If scorporoSpese > 0 Then
                                    c1 = Mid(New String(Rows(0).Part1) & Space(7), 1, 7)
                                    c2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(scorporoSpese, 9)) & Space(9), 1, 9)
                                    c3 = StringTable.GetString(46)
                                Else
                                    c1 = Space(7)
                                    c2 = Space(9)
                                    c3 = StringTable.GetString(64)
                                End If
                                c4 = Space(14)
                                c5 = StringTable.GetString(360)
                                nomeCampo = StringTable.GetString(589642)
                                Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135248), 1024, ByteConverter.ToDefaultBytes(""))

                                If scorporoSpese > 0 Then
                                    c1 = AppState.LogPath
                                    c2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(scorporoSpese, 9)) & Space(9), 1, 9)
                                Else
                                    c1 = Space(7)
                                    c2 = Space(9)
                                End If
                                c3 = StringTable.GetString(64)
                                c4 = Space(14)
                                c5 = StringTable.GetString(360)
                                nomeCampo = StringTable.GetString(589654)
                                Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135280), 1024, ByteConverter.ToDefaultBytes(""))

                                ' The progressive of this entry is stored as 0.
                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(134974), 0)
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                Apollo.ApolloAPI.sx_Close()

                            End If

                            ' The FA offsetting entry mirrors the FV one, but needs Part6 to match
                            ' string 46 and has no visible-totals condition.
                            If optFA.Checked And New String(Rows(0).Part6) = StringTable.GetString(46) And (impSpese2 > 0 Or scorporoSpese > 0) Then

                                BatchRunner.OpenTempTable(StringTable.GetString(70), True)
                                Apollo.ApolloAPI.sx_GoBottom()
                                numRegTmp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(134854))
                                totScad = AmountFormatter.NormalizeTextSafe(numRegTmp)
                                totScad = AmountFormatter.IncrementWithLimits(totScad)

                                If totScad = StringTable.GetString(30804) Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    Me.Close()
                                    Return resBool
                                End If

                                ' The first four characters of the document type select the tag
                                ' suffix. If none of the four prefixes match, tipoLast1 keeps its
                                ' earlier value, which starts as the empty string.
                                Dim tipoPrefix As String = Mid(tipoDoc & Space(4), 1, 4)
                                If tipoPrefix = StringTable.GetString(318564) Then
                                    tipoLast1 = StringTable.GetString(318382)
                                ElseIf tipoPrefix = StringTable.GetString(318576) Then
                                    tipoLast1 = StringTable.GetString(318390)
                                ElseIf tipoPrefix = StringTable.GetString(318588) Then
                                    tipoLast1 = StringTable.GetString(318398)
                                ElseIf tipoPrefix = StringTable.GetString(318600) Then
                                    tipoLast1 = StringTable.GetString(318406)
                                End If

                                ' The description is padded or cut to 8 characters before the
                                ' record key is built.
                                descrOut = LedgerOperations.BuildRecordKey(un1, Mid(Trim(Description) & Space(8), 1, 8), tipoLast1)

                                Apollo.ApolloAPI.sx_AppendBlank()

                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(322432), 1024, ByteConverter.ToDefaultBytes(totDoc))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(totScad)))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134866), 1024, ByteConverter.ToDefaultBytes(iData))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134882), 1024, ByteConverter.ToDefaultBytes(oData))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(132866), 1024, ByteConverter.ToDefaultBytes(descrOut))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString(279772)))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString(360)))

                                ' The markers here are swapped from the FV branch: 64 on the
                                ' document's own account and 46 on the AppState.TempPath leg.
                                c1 = Mid(New String(Rows(0).Part1) & Space(7), 1, 7)
                                c2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(impSpese2, 9)) & Space(9), 1, 9)
                                c3 = StringTable.GetString(64)
                                c4 = Space(14)
                                c5 = StringTable.GetString(360)
                                nomeCampo = StringTable.GetString(135150)
                                Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135248), 1024, ByteConverter.ToDefaultBytes(""))

                                c1 = AppState.TempPath
                                c2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(impSpese2, 9)) & Space(9), 1, 9)
                                c3 = StringTable.GetString(46)
                                c4 = Space(14)
                                c5 = StringTable.GetString(360)
                                nomeCampo = StringTable.GetString(135268)
                                Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135280), 1024, ByteConverter.ToDefaultBytes(""))

                                If scorporoSpese > 0 Then
                                    c1 = Mid(New String(Rows(0).Part1) & Space(7), 1, 7)
                                    c2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(scorporoSpese, 9)) & Space(9), 1, 9)
                                    c3 = StringTable.GetString(64)
                                Else
                                    c1 = Space(7)
                                    c2 = Space(9)
                                    c3 = StringTable.GetString(46)
                                End If
                                c4 = Space(14)
                                c5 = StringTable.GetString(360)
                                nomeCampo = StringTable.GetString(589642)
                                Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135248), 1024, ByteConverter.ToDefaultBytes(""))

                                ' The fourth leg's account part is AppState.SignatureText when
                                ' scorporoSpese is positive.
                                If scorporoSpese > 0 Then
                                    c1 = AppState.SignatureText
                                    c2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(scorporoSpese, 9)) & Space(9), 1, 9)
                                Else
                                    c1 = Space(7)
                                    c2 = Space(9)
                                End If
                                c3 = StringTable.GetString(46)
                                c4 = Space(14)
                                c5 = StringTable.GetString(360)
                                nomeCampo = StringTable.GetString(589654)
                                Apollo.ApolloAPI.sx_Replace(nomeCampo, 1024, ByteConverter.ToDefaultBytes(c1 & c2 & c3 & c4 & c5))
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString(135280), 1024, ByteConverter.ToDefaultBytes(""))

                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(134974), 0)
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                Apollo.ApolloAPI.sx_Close()

                            End If

                        End If

                    End If

                    ' dateFlag stays at its default of 0 unless column flag 19 is set and
                    ' StartDate is non-empty, in which case it becomes -1.
                    If _columnFlags(19) > -1 And StartDate <> "" Then dateFlag = -1

                    ' Date entries are saved when the date flag or any of the four amounts is
                    ' non-zero. They are linked by description, reference, document number and the
                    ' formatted registration number.
                    If dateFlag <> 0 Or FirstAmount <> 0 Or SecondAmount <> 0 Or ThirdAmount <> 0 Or FourthAmount <> 0 Then
                        Dim ccoConto As String = AmountFormatter.FormatNumber(numRegReg)
                        SaveDateEntries(Description, _reference, totDoc, ccoConto, dateFlag)
                    End If

                End If

                cp = Nothing

                numScad = 1
            End If

            ' This is reached on every path that does not return earlier, including blocked
            ' documents, which report True.
            ExportRecord = resBool

        End Function

    End Class

End Namespace
