' Imports one row of the invoice grid into the xBase tables reached through the Apollo API, then
' hands the numbers it assigned to ExportRow. The row date is checked against the form's reference
' date and two cut-off dates. Rows that pass get a header record with the next document number, a
' bump of the counter kept in record 1, and a schedule record in the Setting144 work area.
' Depending on form flags, the row may also get a copy for bank charges, a zeroing header pair, or
' a ledger posting. Each table is opened, appended, committed, selected and closed before the next
' one is opened, because every Apollo call acts on the current work area.
Namespace AccountImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

#Region "Function"

#Region "Documento PN 1"
    'Form3938

#Region "Bolletta"

#Region "ImportaBollaBnpNew2"


#End Region

#Region "Fatture Ordinaria"

    ''' <summary>
    ''' Handles grid row j. It returns False only when the user cancels the year prompt or when the
    ''' header numbering reaches its limit. Skipped rows and the jumps to ExitFunction return True.
    ''' It reads form state (_records entries 0 to 10, _rowLabels, _textValue10 to _textValue15,
    ''' _lineReference, _lastInvoiceNumber) and increments _skippedRows.
    ''' </summary>
    Private Function ProcessInvoiceRow(ByVal j As Integer) As Boolean
        Dim Valido As Boolean = True
        Dim i As Integer
        Dim xData1 As String
        Dim cCodPag As String
        Dim DataDoc As String
        Dim NrDoc As String
        ' Tutte variabili
        Dim cnDataDoc As String
        Dim x As String, CodAlfa As String
        Dim c1Data1 As String, c1Data2 As String, TotIva As Decimal
        Dim APPOGGIO As String, APPOGGIO1 As String, APPOGGIO2 As String
        Dim rSconto As Decimal
        Dim ConvDocum As String, cNrDoc As String
        Dim ImportoBolla As Decimal
        Dim CompilConv As String, MeseCompetenza As String, NrScad As String, cSegno As String
        Dim DataEmissioneReale As String, xTotDoc As Decimal, ImpSpeseBancarie As Decimal
        ' CLIENTE acts only as a 0/1 skip flag here. CC11 is zeroed later and checked for 3 after
        ' ApplyMode.
        Dim CLIENTE As Short, NrRec As Integer, CodDt As String, CC11 As Integer
        Dim CodNum As Decimal, ImponibileSpese As Decimal, TotDocum As Decimal, ImpIva As Decimal
        Dim cDataIva As String

        Dim MData As QuickMastro.DateFormatter

        With flexFatture

            ' Column 64 carries the row's own date. If it is blank or not a valid date, the
            ' form-level date in _textValue11 is used instead.
            xData1 = Trim(.TextMatrix(j, 64))

            If xData1 = "" Or Not IsDate(xData1) Then
                xData1 = _textValue11
            End If

            ' Mid(…,7,4) takes the year, so this assumes dd/mm/yyyy text. If the user confirms,
            ' the current date is used, and its year is not checked again.
            If xData1 = "" Or Mid(xData1, 7, 4) <> Mid(_textValue11, 7, 4) Then
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134680) + xData1 + Resources2.StringTable.GetString2(134754) + SessionState.AppState.CurrentDateTimeText,
                          vbOKCancel + vbInformation, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                    ' Cancel aborts this row with False before anything is written.
                    Valido = False
                    Return Valido
                Else
                    xData1 = SessionState.AppState.CurrentDateTimeText
                End If
            End If

            '*** Modifica 23.06.2010 ***

            CLIENTE = 0

            ' The per-registry cut-off: a row dated on or before it is skipped, because "Not >"
            ' means less than or equal.
            If Not _pathHeaders(_selectedRegistry) = "" Then
                If Not CDate(xData1) > CDate(_pathHeaders(_selectedRegistry)) Then
                    CLIENTE = 1
                End If
            End If

            ' The second cut-off is checked only if the first did not already mark the row as
            ' skipped.
            If Not _textValue14 = "" And CLIENTE = 0 Then
                If Not CDate(xData1) > CDate(_textValue14) Then
                    CLIENTE = 1
                End If
            End If

            ' Skipped rows are counted but still return True, so the caller sees them as handled
            ' rather than failed.
            _skippedRows = _skippedRows + CLIENTE
            If CLIENTE <> 0 Then Return Valido

            '3938 DISTINTE BANCHE
            Dim xdisdesc As String
            Dim NrRecordEntry3938 As Integer

            ' The registry index 1 to 4 picks the description text. That text is stored in the
            ' header, passed to ParseModeCode, and compared with the fourth entry below to decide
            ' the date shift.
            Select Case _selectedRegistry
                Case 1
                    xdisdesc = Resources2.StringTable.GetString2(132828)
                Case 2
                    xdisdesc = Resources2.StringTable.GetString2(132836)
                Case 3
                    xdisdesc = Resources2.StringTable.GetString2(132846)
                Case 4
                    xdisdesc = Resources2.StringTable.GetString2(132856)
            End Select

            NrRecordEntry3938 = 0
            ' NrRecordEntry3938 starts at 0 before this call. Its value afterwards feeds ApplyMode
            ' and the numeric field written as NrRecordEntry3938 minus HeaderRowHeight.
            ModeRouting.ModeRouter.ParseModeCode(xdisdesc, NrRecordEntry3938)


            MData = New QuickMastro.DateFormatter()

            ' Only the fourth registry shifts the issue date, and only by RoundingMode months when
            ' that setting is positive. Every other case keeps the row date.
            If SessionState.AppState.RoundingMode > 0 And xdisdesc = Resources2.StringTable.GetString2(132856) Then
                DataEmissioneReale = DateAdd(DateInterval.Month, SessionState.AppState.RoundingMode, CDate(MData.Format(xData1, Resources2.StringTable.GetString2(1090))))
            Else
                DataEmissioneReale = xData1
            End If

            DataDoc = _textValue11
            CompilConv = xData1

            ' When the shift crosses into a later year, 12 is added to the month. For example,
            ' month 11 shifted by 3 months lands on month 2 of the next year, so MeseCompetenza
            ' becomes 14 and not 2.
            If Val(Mid(DataEmissioneReale, 7, 4)) > Val(Mid(xData1, 7, 4)) Then
                MeseCompetenza = (Val(Mid(DataEmissioneReale, 4, 2)) + 12).ToString(Resources2.StringTable.GetString2(498))
            Else
                MeseCompetenza = Val(Mid(DataEmissioneReale, 4, 2)).ToString(Resources2.StringTable.GetString2(498))
            End If

            '*** End Modifica ***

            xTotDoc = CDec(Val(.TextMatrix(j, 25)))

            ImpSpeseBancarie = 0
            ' Column 67 exists only in grids with at least 68 columns. Narrower grids leave bank
            ' charges at 0 instead of reading past the last column.
            If Not flexFatture.Cols - 1 < 67 Then
                ImpSpeseBancarie = CDec(Val(.TextMatrix(j, 67)))
            End If

            _textValue12 = UCase(Trim(.TextMatrix(j, 65)))

            ' Any value other than the two accepted codes is replaced with the default code, so
            ' the header always receives one of three values.
            If _textValue12 <> Resources2.StringTable.GetString2(396) And _textValue12 <> Resources2.StringTable.GetString2(58) Then
                _textValue12 = Resources2.StringTable.GetString2(360)
            End If

            ' Opens the header table. GoBottom then reads the last record's document number so the
            ' new record can continue the sequence.
            Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True)   ' APRE PNTABT


            Apollo.ApolloAPI.sx_GoBottom()
            APPOGGIO = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
            ConvDocum = Formatting.AmountFormatter.NormalizeTextSafe(APPOGGIO)
            ' The next number is the last stored number, normalized and then incremented.
            ' IncrementWithLimits returns the sentinel text checked below when no further number
            ' can be produced.
            ConvDocum = Formatting.AmountFormatter.IncrementWithLimits(ConvDocum)

            ' Exit Function returns the Boolean default, so the row fails with False after all
            ' work areas are closed.
            If ConvDocum = Resources2.StringTable.GetString2(30804) Then
                Apollo.ApolloAPI.sx_CloseAll()
                Valido = False
                Exit Function
            End If

            '*** Inserimento registrazioni PNTABT

            '*** RICONOSCIMENTO NR. COMUICazioni


            cNrDoc = Formatting.AmountFormatter.FormatNumberText(ConvDocum)

            ' A blank record is appended first. The Replace calls that follow fill the fields of
            ' this new record.
            Apollo.ApolloAPI.sx_AppendBlank()

            ' Compacts dd/mm/yyyy into ddmmyyyy by dropping the separators at positions 3 and 6.
            cnDataDoc = Mid(CStr(DataDoc), 1, 2) + Mid(CStr(DataDoc), 4, 2) + Mid(CStr(DataDoc), 7, 4)
            APPOGGIO2 = Mid(CStr(CompilConv), 1, 2) + Mid(CStr(CompilConv), 4, 2) + Mid(CStr(CompilConv), 7, 4)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cNrDoc))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cnDataDoc))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(APPOGGIO2))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_lineReference))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xdisdesc))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_textValue12))

            i = 0

            ' The body runs for i = 0 to 9, ten slots, before the test at the bottom stops at 10.
            ' Entry 10 of _records is written to its own field afterwards.
            Do

                ' Each slot is fixed width: a 7-char account, a 9-char amount padded with spaces,
                ' a 1-char sign, 14 chars from Part7, and then the default code. Every piece is
                ' cut or padded so the positions of the combined string never shift.
                x = Mid(New String(_records(i).Part1), 1, 7)
                c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(i).Part2), 9)) + Space(9), 1, 9)
                APPOGGIO = Mid(New String(_records(i).Part6), 1, 1)
                c1Data2 = Mid(New String(_records(i).Part7) + Space(14), 1, 14)
                CodDt = Resources2.StringTable.GetString2(360)
                ' Str(i) puts a leading space in front of non-negative numbers. Trim removes it so
                ' the field name ends directly in the digit.
                APPOGGIO1 = Resources2.StringTable.GetString2(134930) + Trim(Str(i))

                Apollo.ApolloAPI.sx_Replace(APPOGGIO1, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO + c1Data2 + CodDt))

                APPOGGIO = Resources2.StringTable.GetString2(134940) + Trim(Str(i))
                Apollo.ApolloAPI.sx_Replace(APPOGGIO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))

                i = i + 1

            Loop Until i = 10

            x = Mid(New String(_records(10).Part1), 1, 7)
            c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(10).Part2), 9)) + Space(9), 1, 9)
            APPOGGIO = Mid(New String(_records(10).Part6), 1, 1)
            c1Data2 = Mid(New String(_records(10).Part7) + Space(14), 1, 14)
            CodDt = Resources2.StringTable.GetString2(360)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134958), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO + c1Data2 + CodDt))
            ' This numeric field stores the ParseModeCode result offset by HeaderRowHeight. The
            ' zeroing header below stores 0 here instead.
            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), NrRecordEntry3938 - SessionState.AppState.HeaderRowHeight)

            Apollo.ApolloAPI.sx_Commit()

            ' The work area is selected again before sx_Close so that the close applies to the
            ' header table.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()

            ' The document date is kept here for ExportRow.
            cDataIva = DataDoc

            ' *** Inizio gestione Clienti Documentale

            Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)

            ' Record 1 of this table holds a running counter. It is read, increased by one, and
            ' written back together with the current date-time text.
            Apollo.ApolloAPI.sx_Go(1)
            NrRec = CInt(Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134990))))
            NrRec = NrRec + 1

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134990), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str(NrRec).Trim()))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135000), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.CurrentDateTimeText))
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
            Apollo.ApolloAPI.sx_Close()

            ' *** Fine

            CC11 = 0
            ' CC11 is zeroed before the call. If it is 3 afterwards, the schedule, copies,
            ' postings and ExportRow are all skipped, and the function still returns True.
            ModeRouting.ModeRouter.ApplyMode(NrRecordEntry3938, CC11, Resources2.StringTable.GetString2(70))


            If CC11 = 3 Then
                Apollo.ApolloAPI.sx_Close()
                GoTo ExitFunction
            End If


            '*****************************************************
            '*** Inserimento righe scadenziario pntab1
            '*****************************************************
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)

            ' The next schedule number is the last record's number plus one. Str adds a leading
            ' space, which Trim removes; for example, "41" becomes "42", and an empty field gives
            ' Val 0 and so "1".
            Apollo.ApolloAPI.sx_GoBottom()
            APPOGGIO = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010))
            NrScad = Formatting.AmountFormatter.NormalizeText(APPOGGIO)
            NrScad = Str(Val(NrScad) + 1).Trim

            ' The Setting144 work area is selected again right before the append, so the blank
            ' record is added to the schedule table.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)

            Apollo.ApolloAPI.sx_AppendBlank()

            cnDataDoc = Mid(CStr(DataDoc), 1, 2) + Mid(CStr(DataDoc), 4, 2) + Mid(CStr(DataDoc), 7, 4)
            APPOGGIO2 = Mid(CStr(CompilConv), 1, 2) + Mid(CStr(CompilConv), 4, 2) + Mid(CStr(CompilConv), 7, 4)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumber(NrScad)))
            ' The schedule record repeats the header's document number, which links the two
            ' records.
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cNrDoc))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_lastInvoiceNumber))

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cnDataDoc))      '' Data Documento
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(APPOGGIO2))     '' Compilazione

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_lineReference))       '' Codice Agente
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(MeseCompetenza))        '' Mese
            ' Amounts are stored as doubles. The grid total and bank charges are Decimal, so they
            ' are converted first.
            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(135052), System.Convert.ToDouble(xTotDoc))  '' Imponibile

            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(135072), System.Convert.ToDouble(ImpSpeseBancarie))  '' Spese Bancarie

            ' The entry date is derived from the compilation date here. The bank-charge copy below
            ' uses the document date instead.
            APPOGGIO = MData.Format(CompilConv, Resources2.StringTable.GetString2(135096))

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(APPOGGIO))       '' Data Entry 

            If _textValue15 = Resources2.StringTable.GetString2(64) Then

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(64)))

            End If

            ' Entry 0 gets a shorter layout: account, amount and sign, with no Part3, Part4 or
            ' Part7.
            x = Mid(New String(_records(0).Part1), 1, 7)
            c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(0).Part2), 9)) + Space(9), 1, 9)
            APPOGGIO = Mid(New String(_records(0).Part6), 1, 1)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO))

            ' The loop starts at 1 because entry 0 was written above. It runs up to 9, and entry
            ' 10 is not written to this record.
            i = 1

            Do

                x = Mid(New String(_records(i).Part1), 1, 7)
                c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(i).Part2), 9)) + Space(9), 1, 9)
                ' Part3 is trimmed and padded to exactly 3 chars so the Part4 amount that follows
                ' starts at a fixed position.
                APPOGGIO = Mid(Trim(New String(_records(i).Part3)) + Space(3), 1, 3)

                ' When both the row label and Part4 are numerically zero, Part4 is copied as its
                ' trimmed text instead of going through FormatCheckAmount. Any non-numeric label
                ' also counts as zero for Val.
                If Val(_rowLabels(i)) = 0 And Val(New String(_records(i).Part4)) = 0 Then
                    c1Data2 = Mid(Trim(New String(_records(i).Part4)) + Space(9), 1, 9)
                Else
                    c1Data2 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(i).Part4), 9)) + Space(9), 1, 9)
                End If

                CodDt = Resources2.StringTable.GetString2(360)
                cSegno = Mid(New String(_records(i).Part6), 1, 1)
                ' Part7 is cut to 14 chars but not padded here, unlike in the header loop. It is
                ' the last piece of the string.
                cCodPag = Mid(New String(_records(i).Part7), 1, 14)
                APPOGGIO1 = Resources2.StringTable.GetString2(134930) + Trim(Str(i))

                Apollo.ApolloAPI.sx_Replace(APPOGGIO1, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO + c1Data2 + CodDt + cSegno + cCodPag))

                APPOGGIO = Resources2.StringTable.GetString2(135162) + Trim(Str(i))
                ' Each slot's label goes into a parallel field, padded to 6 chars.
                x = Mid(Trim(_rowLabels(i)) + Space(6), 1, 6)

                Apollo.ApolloAPI.sx_Replace(APPOGGIO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x))

                i = i + 1

            Loop Until i = 10

            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()

            '*** Inserisce nuova riga scadenziario su file d'appoggio per inserimento
            '*** delle spese bancarie

            If _textValue15 = Resources2.StringTable.GetString2(64) Then

                ' This second schedule record is written only when the same flag that set field
                ' 135128 above is on. It goes to the work area opened by ScanBetaTags.
                Data.BatchRunner.ScanBetaTags(Resources2.StringTable.GetString2(70), True)

                Apollo.ApolloAPI.sx_AppendBlank()


                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135182), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumberText(ConvDocum)))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135200), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
                ' Stores the same NrRecordEntry3938 minus HeaderRowHeight value as the header, but
                ' as text.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135216), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(NrRecordEntry3938 - SessionState.AppState.HeaderRowHeight)))

                ' The document number and schedule number fields are explicitly blanked in this
                ' copy.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_lastInvoiceNumber))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cnDataDoc))      '' Data Documento
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(APPOGGIO2))     '' Compilazione
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_lineReference))       '' Codice Agente
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(MeseCompetenza))        '' Mese

                ' The entry date here is formatted from DataDoc, not CompilConv, so the copy can
                ' differ from the main schedule record.
                APPOGGIO = MData.Format(DataDoc, Resources2.StringTable.GetString2(135096))

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(APPOGGIO))

                x = Mid(New String(_records(0).Part1), 1, 7)
                c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(0).Part2), 9)) + Space(9), 1, 9)
                APPOGGIO = Mid(New String(_records(0).Part6), 1, 1)

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO))

                ' Unlike the main schedule record, this copy also carries entry 10 in the field
                ' the header uses for it.
                x = Mid(New String(_records(10).Part1), 1, 7)
                c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(10).Part2), 9)) + Space(9), 1, 9)
                APPOGGIO = Mid(New String(_records(10).Part6), 1, 1)
                c1Data2 = Mid(New String(_records(10).Part7) + Space(14), 1, 14)
                CodDt = Resources2.StringTable.GetString2(360)

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134958), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO + c1Data2 + CodDt))

                i = 1

                ' The slots 1 to 9 use the same layout and zero rule as the main schedule loop.
                Do
                    x = Mid(New String(_records(i).Part1), 1, 7)
                    c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(i).Part2), 9)) + Space(9), 1, 9)
                    APPOGGIO = Mid(Trim(New String(_records(i).Part3)) + Space(3), 1, 3)

                    If Val(_rowLabels(i)) = 0 And Val(New String(_records(i).Part4)) = 0 Then
                        c1Data2 = Mid(Trim(New String(_records(i).Part4)) + Space(9), 1, 9)
                    Else
                        c1Data2 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmount(New String(_records(i).Part4), 9)) + Space(9), 1, 9)
                    End If

                    CodDt = Resources2.StringTable.GetString2(360)
                    cSegno = Mid(New String(_records(i).Part6), 1, 1)
                    cCodPag = Mid(New String(_records(i).Part7), 1, 14)
                    APPOGGIO1 = Resources2.StringTable.GetString2(134930) + Trim(Str(i))

                    Apollo.ApolloAPI.sx_Replace(APPOGGIO1, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO + c1Data2 + CodDt + cSegno + cCodPag))

                    APPOGGIO = Resources2.StringTable.GetString2(135162) + Trim(Str(i))
                    x = Mid(Trim(_rowLabels(i)) + Space(6), 1, 6)

                    Apollo.ApolloAPI.sx_Replace(APPOGGIO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x))

                    i = i + 1

                Loop Until i = 10

                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.BetaCursor)
                Apollo.ApolloAPI.sx_Close()

            End If

            '*** Aggiunta Azzeramento imponibile su riga PNTABT corrispondente
            '*** per documenti con riga in PNTABTF
            If xTotDoc <> 0 And _currentCode = Resources2.StringTable.GetString2(54278) Then

                ' Runs only for a non-zero grid total with the matching current code. It reopens
                ' the header table to append a second header record.
                Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True)

                ' The header appended above is now the last record, so this number comes out one
                ' higher than cNrDoc.
                Apollo.ApolloAPI.sx_GoBottom()
                APPOGGIO = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                ConvDocum = Formatting.AmountFormatter.NormalizeTextSafe(APPOGGIO)
                ConvDocum = Formatting.AmountFormatter.IncrementWithLimits(ConvDocum)

                ' Here the sentinel also closes the form, and the jump returns Valido, which is
                ' still True.
                If ConvDocum = Resources2.StringTable.GetString2(30804) Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    Me.Close()
                    GoTo ExitFunction
                End If

                Apollo.ApolloAPI.sx_AppendBlank()


                cnDataDoc = Mid(CStr(DataDoc), 1, 2) + Mid(CStr(DataDoc), 4, 2) + Mid(CStr(DataDoc), 7, 4)
                APPOGGIO2 = Mid(CStr(CompilConv), 1, 2) + Mid(CStr(CompilConv), 4, 2) + Mid(CStr(CompilConv), 7, 4)

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumberText(ConvDocum)))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cnDataDoc))      '' Data Documento
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(APPOGGIO2))     '' Compilazione
                ' This header takes its agent value from _textValue10, while the first header uses
                ' _lineReference.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_textValue10))       '' Codice Agente
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(135234)))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))

                x = Mid(New String(_records(0).Part1), 1, 7)
                ' Both lines of this header carry the grid total xTotDoc instead of the _records
                ' amount.
                c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmountDecimal(xTotDoc, 9)) + Space(9), 1, 9)
                If _currentCode = Resources2.StringTable.GetString2(54278) Then
                    APPOGGIO = Resources2.StringTable.GetString2(46)
                Else
                    APPOGGIO = Resources2.StringTable.GetString2(64)
                End If
                c1Data2 = ""
                CodDt = Resources2.StringTable.GetString2(360)
                APPOGGIO1 = Resources2.StringTable.GetString2(135150)

                ' The first line uses the entry 0 account.
                Apollo.ApolloAPI.sx_Replace(APPOGGIO1, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO + c1Data2 + CodDt))

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135248), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))

                ' The second line uses BackupPath as its account, with the same amount and the two
                ' sign strings swapped compared with the first line.
                x = SessionState.AppState.BackupPath
                c1Data1 = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmountDecimal(xTotDoc, 9)) + Space(9), 1, 9)
                If _currentCode = Resources2.StringTable.GetString2(54278) Then
                    APPOGGIO = Resources2.StringTable.GetString2(64)
                Else
                    APPOGGIO = Resources2.StringTable.GetString2(46)
                End If
                c1Data2 = ""
                CodDt = Resources2.StringTable.GetString2(360)
                APPOGGIO1 = Resources2.StringTable.GetString2(135268)

                Apollo.ApolloAPI.sx_Replace(APPOGGIO1, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x + c1Data1 + APPOGGIO + c1Data2 + CodDt))

                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))

                ' The numeric field is set to 0 here, whereas the first header stores the offset
                ' mode value.
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), 0)

                Apollo.ApolloAPI.sx_Commit()

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_Close()

            End If

            ''Stampa su Aza per righe IVA non esenti
            If SessionState.AppState.CacheMinutes = 4 Then

                ' This posting runs only when CacheMinutes is exactly 4. The total comes from
                ' entry 0 and CodNum from entry 10.
                x = Mid(New String(_records(0).Part1), 1, 7)
                ImportoBolla = CDec(Val(New String(_records(0).Part2)))
                APPOGGIO1 = New String(_records(0).Part6)
                CodAlfa = xdisdesc
                CodNum = CDec(Val(New String(_records(10).Part2)))
                TotIva = 0
                ' With TotIva fixed at 0, ImponibileSpese is the entry 0 amount minus the grid
                ' total. For example, 120 minus 100 gives 20, while TotDocum and rSconto are both
                ' 100.
                ImponibileSpese = ImportoBolla - (xTotDoc + TotIva)
                TotDocum = xTotDoc + TotIva
                ImpIva = TotIva
                rSconto = xTotDoc

                ClinicLedger.LedgerOperations.PostRecord(Resources2.StringTable.GetString2(135300), SessionState.AppState.ClientNote, cNrDoc, CodAlfa, x, APPOGGIO1, ImponibileSpese,
                                 CodNum, TotDocum, ImpSpeseBancarie, ImpIva, rSconto, 0)

            End If

        End With

        ' DataEmissioneReale is reused to pass the formatted schedule number to ExportRow.
        DataEmissioneReale = Formatting.AmountFormatter.FormatNumber(NrScad)
        ' ConvDocum was reassigned if the zeroing header was written. In that case NrDoc is the
        ' second header's number, not cNrDoc.
        NrDoc = Formatting.AmountFormatter.FormatNumberText(ConvDocum)


        ' Export is reached only after every write above has completed. The skip, cancel and
        ' mode-3 paths bypass it.
        ExportRow(j, _lastInvoiceNumber, cDataIva, NrDoc, DataEmissioneReale)

' Reached from the mode-3 exit and from the second sentinel. Both return True.
ExitFunction:

        Return Valido

    End Function
#End Region

#End Region

#End Region

#End Region

End Class
End Namespace
