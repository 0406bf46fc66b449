' Writes one order row from the flexOrdini grid into the Apollo table selected by
' _decimalPlacesIndex, appending one record for every block of fifteen article lines. It first
' matches _referenceCode against _keyList to find a destination name and date. When settings are
' being applied, it also reads invoice numbering, the four amounts and destination fields from
' flexOrdini and flexConti. The amounts are balanced against _grandTotal and turned into
' percentages. A change of order number since the previous call starts a new header, whose
' document number comes from the grid date or from the last stored record plus one, and a
' duplicate number stops the write. Every record of one order shares _savedText9 as its number and
' carries _blockIndex as its sequence.
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports Resources2

Namespace AccountImport4
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relies on fields set before the call: _pendingOrderNumber, _referenceCode,
    ''' _currentBlockCount, the totals and the article slot arrays read from index 1 upward.
    ''' _lastOrderNumber, _blockIndex and _savedText9 persist between calls, so consecutive rows of
    ''' the same order continue one document number.
    ''' </summary>
    Private Sub WriteOrderRow(riga As Integer)

        ' inserisce l'ordine come riportato sulla griglia

        Dim nrddt As String = ""
        Dim datalib As String = ""
        Dim marcerr As Integer


        ' Tries four forms in order and stops at the first hit: the upper-cased code, that code
        ' plus "S", the code with lowercase "per " removed, and that form plus " SNC". For
        ' example, "per ABC" fails as "PER ABC" and "PER ABCS", then matches "ABC". A blank code
        ' skips the lookup and leaves nrddt and datalib empty.
        If _referenceCode.Trim() <> "" Then

            Dim tmpappo As String = _referenceCode.ToUpper()

            Dim xc As Integer = _keyList.FindIndex(Function(k) tmpappo.Equals(k))

            If xc < 0 Then
                xc = _keyList.FindIndex(Function(k) (tmpappo + "S").Equals(k))
            End If

            If xc < 0 Then
                tmpappo = _referenceCode.Replace("per ", "").ToUpper()
                xc = _keyList.FindIndex(Function(k) tmpappo.Equals(k))
            End If

            If xc < 0 Then
                xc = _keyList.FindIndex(Function(k) (tmpappo + " SNC").Equals(k))
            End If


            ' datalib is taken from _savedList1 at the matched index, so that list must stay
            ' parallel to _keyList.
            If xc >= 0 Then
                datalib = _savedList1(xc)
                nrddt = _keyList(xc)
            End If
        End If


        With flexOrdini

            ' _causale is later written as dat_reg and parsed as a date for the header check.
            _causale = Trim(.TextMatrix(riga, 4))
            Dim data As String = Trim(.TextMatrix(riga, 4))			' data registrazione

            Dim datadoc As String = Trim(.TextMatrix(riga, 1))			' data documento
            ' Val reads only the leading digits of the date text, so "12/05" gives 12 and then
            ' "00000012". This value becomes the document number when chkNumerazioneOrdini is
            ' checked.
            Dim righeddt As String = Val(datadoc).ToString("00000000")

            ' When settings are not applied, these defaults reach the balancing step unchanged:
            ' the sum is 100 and the total is, say, 250, so SconRif becomes 250 and the other
            ' amounts stay 0.
            Dim SconRif As Decimal = CDec(100.0)
            Dim Sconto As Decimal = 0
            Dim Maggiora As Decimal = 0
            Dim Spese As Decimal = 0

            Dim numfattura As String = ""
            Dim anno As String = ""
            Dim suffisso As String = ""
            Dim prefisso As String = ""
            Dim pdb As String = ""
            Dim codagente As String = ""
            Dim add3 As String = ""
            Dim add4 As String = ""
            Dim add5 As String = ""


            If _isApplyingSettings Then
                ' Columns 105 to 112 are read only in this mode. Val turns blank or non-numeric
                ' text into 0.
                numfattura = Trim(.TextMatrix(riga, 105))
                anno = Trim(.TextMatrix(riga, 106))
                suffisso = Trim(.TextMatrix(riga, 107))
                prefisso = Trim(.TextMatrix(riga, 108))

                SconRif = CDec(Val(.TextMatrix(riga, 109)))
                Sconto = CDec(Val(.TextMatrix(riga, 110)))
                Maggiora = CDec(Val(.TextMatrix(riga, 111)))
                Spese = CDec(Val(.TextMatrix(riga, 112)))


                ' Looks for the document date in column 46 of flexConti. On a hit, columns 31 to
                ' 35 fill the destination fields, and a non-blank column 30 replaces the name
                ' found by the key lookup. Without a hit, those fields stay empty.
                Dim rc_ As Object = flexConti.FindRow(datadoc, -1, 46, False, False)		' : indirizzo di destinazione
                If rc_ >= 0 Then
                    pdb = Trim(flexConti.TextMatrix(rc_, 31))
                    codagente = Trim(flexConti.TextMatrix(rc_, 32))
                    add3 = Trim(flexConti.TextMatrix(rc_, 33))
                    add4 = Trim(flexConti.TextMatrix(rc_, 34))
                    add5 = Trim(flexConti.TextMatrix(rc_, 35))

                    If Trim(flexConti.TextMatrix(rc_, 30)) <> "" Then				' : nome societ di destinazione
                        nrddt = Trim(flexConti.TextMatrix(rc_, 30))
                    End If
                End If

            End If

            ' inserisco un eventuale correttivo percentuale


            Dim corr As Decimal = SconRif + Sconto + Maggiora + Spese
            ' Puts any difference between the four amounts and _grandTotal into SconRif, so the
            ' amounts always add up to the total. For example, 180 + 10 + 0 + 5 = 195 against a
            ' total of 200 makes SconRif 185.
            If corr <> _grandTotal Then
                SconRif = Math.Round(SconRif + (_grandTotal - corr), 2)
            End If


            ' inserisco gli sconti/maggiorazioni

            Dim SRp As Decimal = CDec(100.0)
            Dim ScPp As Decimal = CDec(0.0)
            Dim Mgp As Decimal = CDec(0.0)
            Dim Sp As Decimal = CDec(0.0)

            ' The values are percentages of the total rounded to two decimals (190 / 200 gives
            ' 95). A zero total skips the division and keeps the defaults 100 and 0.
            If _grandTotal <> 0 Then
                ' Each percentage is rounded on its own, so they may not sum to exactly 100. For
                ' example, amounts 1, 1, 0 and 1 on a total of 3 give 33.33, 33.33, 0 and 33.33,
                ' which total 99.99.
                SRp = CDec(Math.Round(SconRif * 100 / _grandTotal, 2))
                ScPp = CDec(Math.Round(Sconto * 100 / _grandTotal, 2))
                Mgp = CDec(Math.Round(Maggiora * 100 / _grandTotal, 2))
                Sp = CDec(Math.Round(Spese * 100 / _grandTotal, 2))
            End If


            ' seleziono la tabella corretta

            Select Case _decimalPlacesIndex
                ' Values outside 1 to 4 leave the current work area selected. The same selection
                ' is repeated before the header lookup and before each append, so GoBottom, Seek
                ' and AppendBlank act on this table.
                Case 1
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursorFive)
                Case 2
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBBArea)
                Case 3
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBFArea)
                Case 4
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBGArea)
            End Select


            Dim mdata As String = _causale  ' data doc mio
            Dim data2k As String = data  ' data doc mettodo attuale
            Dim data3 As String = data   ' data carico sc
            Dim data4 As String = data   ' data scadenza

            Dim numbolla As String

            marcerr = 0
            Dim MemoDDT As String = _contoValue

            Dim inseritestata As Boolean


            ' The first call, or a different pending order number, starts a header and resets
            ' _blockIndex to 1. The same order number continues the numbering with the next block
            ' index.
            If _lastOrderNumber = "" Or _lastOrderNumber <> _pendingOrderNumber Then

                _lastOrderNumber = _pendingOrderNumber
                inseritestata = True
                _blockIndex = 1

            Else

                inseritestata = False
                _blockIndex += 1

            End If

            ' seleziono la tabella corretta
            Select Case _decimalPlacesIndex
                Case 1
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursorFive)
                Case 2
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBBArea)
                Case 3
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBFArea)
                Case 4
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBGArea)
            End Select



            ' Only a new header computes a number. Later rows of the same order reuse _savedText9.
            If inseritestata Then

                ' numerazione ddt (per evitare il salto di numerazione causato da annullamento ddt inseriti)
                If chkNumerazioneOrdini.CheckState = CheckState.Checked Then
                    numbolla = righeddt
                Else

                    ' On an empty table the numbering starts at "00000001". Otherwise the last
                    ' record supplies both the date check and the number to increment.
                    Apollo.ApolloAPI.sx_GoBottom()				' ultimo record della tabella attiva
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        numbolla = 1.ToString("00000000")
                    Else

                        Dim datappo As String = Apollo.ApolloAPI.sx_GetString("dat_reg")
                        If Trim(datappo) <> "" Then
                            Dim datlbu As Date = CDate(datappo)
                            Dim datlb As Date = CDate(_causale)

                            ' Both texts must parse as dates, or CDate throws. A positive
                            ' difference means the last stored record is later; for example, a
                            ' last date of 10 March and this date of 8 March give 2. Choosing
                            ' Cancel closes all Apollo areas and the form without writing
                            ' anything.
                            If DateDiff(DateInterval.Day, datlb, datlbu) > 0 Then
                                If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione la data dell'ultimo documento di magazzino caricato " +
                                          "risulta posteriore alla data di questo documento." + vbCr + vbLf +
                                          "Vuoi annullare l'inserimento ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, "") = vbCancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    Me.Visible = False
                                    Me.Close()
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' numbolla is text, so the Val result is converted back and incremented
                        ' with padding. For example, "00000041" becomes "00000042".
                        numbolla = Val(Apollo.ApolloAPI.sx_GetString("RsNumero"))
                        numbolla = (Val(numbolla) + 1).ToString("00000000")
                    End If
                End If

                ' _savedText9 keeps the number for every record of this order, including later
                ' calls that skip the header. A nonzero Seek result means the number already
                ' exists. Clearing _lastOrderNumber then makes the next row attempt a new header,
                ' and nothing is appended.
                _savedText9 = numbolla
                If Apollo.ApolloAPI.sx_Seek(numbolla) <> 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Attenzione !" + vbCr + vbLf + "Numero documento già presente" + numbolla, MsgBoxStyle.Critical, "")
                    marcerr = CInt(StringTable.GetString2(61058))
                    _lastOrderNumber = ""
                    Exit Sub
                End If

            End If


            Dim indscad As Integer

            Dim lilo As Integer = 0

            ' Writes one record per block of fifteen lines, with lilo as the slot offset. The loop
            ' runs at least once and stops once lilo reaches _currentBlockCount. For example, 32
            ' lines give three records, at offsets 0, 15 and 30.
            Do

                Select Case _decimalPlacesIndex
                    Case 1
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursorFive)
                    Case 2
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBBArea)
                    Case 3
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBFArea)
                    Case 4
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBGArea)
                End Select

                ' The blank record is filled field by field with text and numeric writes and
                ' committed at the end of the block.
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
                Apollo.ApolloAPI.sx_Replace("RsNumero", 1024, ByteConverter.ToDefaultBytes(_savedText9))
                ' The block index is padded to two characters, so the records of one number are
                ' told apart by this sequence.
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(_blockIndex), 2)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29648), 1024, ByteConverter.ToDefaultBytes(UCase(_contoValue)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29926), 1024, ByteConverter.ToDefaultBytes(_contiCode))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91086), 1024, ByteConverter.ToDefaultBytes(_paymentTerms))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91106), 1024, ByteConverter.ToDefaultBytes(_city))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91130), 1024, ByteConverter.ToDefaultBytes(_headerField1))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91154), 1024, ByteConverter.ToDefaultBytes(_headerField2))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94630), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                ' These five fields are blank unless a flexConti row was found while settings were
                ' applied.
                Apollo.ApolloAPI.sx_Replace("pdb", 1024, ByteConverter.ToDefaultBytes(pdb))
                Apollo.ApolloAPI.sx_Replace("agevange", 1024, ByteConverter.ToDefaultBytes(codagente))
                Apollo.ApolloAPI.sx_Replace("add3", 1024, ByteConverter.ToDefaultBytes(add3))
                Apollo.ApolloAPI.sx_Replace("add4", 1024, ByteConverter.ToDefaultBytes(add4))
                Apollo.ApolloAPI.sx_Replace("add5", 1024, ByteConverter.ToDefaultBytes(add5))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94650), 1024, ByteConverter.ToDefaultBytes(_causale))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(90406), 1024, ByteConverter.ToDefaultBytes(nrddt))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(90428), 1024, ByteConverter.ToDefaultBytes(datalib))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113844), 1024, ByteConverter.ToDefaultBytes(_savedText15))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113868), 1024, ByteConverter.ToDefaultBytes(_savedText16))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113892), 1024, ByteConverter.ToDefaultBytes(_savedText14))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113916), 1024, ByteConverter.ToDefaultBytes(_savedText17))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94670), 1024, ByteConverter.ToDefaultBytes(numfattura))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94686), 1024, ByteConverter.ToDefaultBytes(anno))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94702), 1024, ByteConverter.ToDefaultBytes(suffisso))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94718), 1024, ByteConverter.ToDefaultBytes(prefisso))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(132194), CDbl(SRp))
                Apollo.ApolloAPI.sx_PutDouble("scoperc", CDbl(ScPp))  ' omogeneizzo la codifica
                Apollo.ApolloAPI.sx_PutDouble("magpperc", CDbl(Mgp))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(132260), CDbl(Sp))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(94734), CDbl(SconRif))
                Apollo.ApolloAPI.sx_PutDouble("sconto", CDbl(Sconto))
                Apollo.ApolloAPI.sx_PutDouble("magpimpo", CDbl(Maggiora))
                Apollo.ApolloAPI.sx_PutDouble("spe_varie", CDbl(Spese))
                indscad = 1
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(_currentSourceName))
                Apollo.ApolloAPI.sx_Replace("dat_reg", 1024, ByteConverter.ToDefaultBytes(_causale))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29694), 1024, ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91306), 1024, ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91320), 1024, ByteConverter.ToDefaultBytes(""))

                ' Slots with an empty article code are skipped, so those slot fields keep the
                ' values of the blank record.
                For nriga As Integer = 1 To 15

                    Dim pos As Integer = lilo + nriga
                    If _articleCodes(pos) <> "" Then

                        Dim um As String = StringTable.GetString2(1580)
                        Dim raggrup As String = StringTable.GetString2(1580)

                        ' Builds a fixed-width line. Each part is padded with spaces and cut to
                        ' its width, 167 characters in all, and longer values are truncated. For
                        ' example, an article code of 15 characters keeps only its first 13. um
                        ' and raggrup contribute only their first character.
                        Dim rigaArticolo As String = Mid(_articleCodes(pos) & Space(13), 1, 13) &
                            Mid(_articleNames(pos) + Space(70), 1, 70) &
                            Mid(_priceSlots(pos) & Space(16), 1, 16) &
                            Mid(_codeSlots(pos) & Space(10), 1, 10) &
                            Mid(Space(5), 1, 5) &
                            Mid(_categorySlots(pos) & Space(5), 1, 5) &
                            Mid(um & Space(1), 1, 1) &
                            Mid(_lineTotals(pos) + Space(16), 1, 16) &
                            Mid(_noteSlots(pos) & Space(16), 1, 16) &
                            Mid(_coefficientSlots(pos) & Space(7), 1, 7) &
                            Mid(raggrup & Space(1), 1, 1) &
                            Mid(_quantitySlots(pos) & Space(7), 1, 7)

                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29806) & nriga.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(rigaArticolo & Space(164)))

                        ' The barcode slot is stored as a number only when settings are applied,
                        ' and Val turns non-numeric text into 0.
                        If _isApplyingSettings Then Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(29994) & Str(nriga).Trim(), Val(_barcodeSlots(pos)))

                        Dim appqta As String = _discounts(pos)

                        ' A zero or non-numeric value in the discount slot is written as "1" in
                        ' the ordNN field.
                        If Val(appqta) = 0 Then
                            appqta = "1"
                        End If

                        Apollo.ApolloAPI.sx_Replace("ord" & nriga.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(appqta))
                    End If
                Next

                ' The header totals are repeated on every block record of the order, not split
                ' between blocks.
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(30010), CDbl(_exemptAmount))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(28908), CDbl(_savedDecimal5))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(30032), CDbl(_savedDecimal3))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(30056), CDbl(_grandTotal))

                Apollo.ApolloAPI.sx_PutDouble("cespiti", 0)
                Apollo.ApolloAPI.sx_PutDouble("acconto", 0)
                Apollo.ApolloAPI.sx_PutDouble("t_spese", 0)
                ' totaldocum receives _grandTotal, the same total the four amounts were balanced
                ' to above.
                Apollo.ApolloAPI.sx_PutDouble("totaldocum", CDbl(_grandTotal))

                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91588), 1024, ByteConverter.ToDefaultBytes(CStr(_savedDecimal9)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91606), 1024, ByteConverter.ToDefaultBytes(CStr(_savedDecimal8)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91624), 1024, ByteConverter.ToDefaultBytes(CStr(_savedDecimal7)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91072), 1024, ByteConverter.ToDefaultBytes(_causale))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29970), 1024, ByteConverter.ToDefaultBytes(_ivaCode))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29946), 1024, ByteConverter.ToDefaultBytes(_contoDescription))

                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(91488), 0)
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(91664), 0)
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(91688), 0)
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(29818), CDbl(_savedInt5))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(94956), 0)
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(94980), 0)
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(95004), 0)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91646), 1024, ByteConverter.ToDefaultBytes(CStr(_savedDecimal10)))


                ' Both flag strings start from the same base text. The Mid statement overwrites
                ' characters in place without changing the length, so the base must be at least
                ' three characters long. Each integer is converted to text and only its first
                ' character is kept, so 12 writes "1".
                Dim appo_ As String = StringTable.GetString2(36966)
                Dim appo__ As String = StringTable.GetString2(36966)

                Mid(appo_, 1, 1) = _savedInt9
                Mid(appo_, 2, 1) = _savedInt8
                Mid(appo_, 3, 1) = _savedInt7

                Mid(appo__, 1, 1) = _savedInt10
                Mid(appo__, 2, 1) = _savedInt6

                Apollo.ApolloAPI.sx_Replace("flaginc2", 1024, ByteConverter.ToDefaultBytes(appo__))
                Apollo.ApolloAPI.sx_Replace("flaginc", 1024, ByteConverter.ToDefaultBytes(appo_))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(77498), 1024, ByteConverter.ToDefaultBytes(CStr(_savedShort1)))

                ' The saved texts are decoded first and then read with Val, so unreadable text is
                ' stored as 0.
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(77926), Val(AmountFormatter.DecodeAmountText(_savedText25)))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(77950), Val(AmountFormatter.DecodeAmountText(_savedText24)))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(77902), Val(AmountFormatter.DecodeAmountText(_savedText23)))

                ' Each block is committed before the next append, so a failure in a later block
                ' leaves the earlier records stored.
                Apollo.ApolloAPI.sx_Commit()

                ' Moves the slot window forward by fifteen for the next record.
                lilo += 15
                If Not (_currentBlockCount > lilo) Then
                    Exit Do
                End If
                ' Advances the sequence for the extra record, so a later row of the same order
                ' continues after the highest block index used here.
                _blockIndex += 1
            Loop
        End With

        marcerr = 1
    End Sub

End Class
End Namespace
