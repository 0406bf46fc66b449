' Turns a range of rows in the FlexSource grid into one new record of an Apollo table. ExportRows
' first fills up to nine entry slots in the Leggi array and the _lineNotes field, then appends a
' record numbered one past the table's bottom record and writes the slots as fixed-width fields.
' The _columnIndexes field says which grid columns hold dates, codes, amounts and notes, and -1
' marks a column that is absent. _filterByCode decides how each amount gets its side. A written
' record updates _exportedBatches and _lastStatus, while a bad document date or the number check
' ends the call early with 0.
Imports Apollo
Imports System.ComponentModel
Imports Accounting.RecordExporter
Imports AmountTools
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports RalveTra
Imports Resources2

Namespace AccountingImport
Partial Friend Class ImportForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 1 after writing and 0 when it stops early. RifRiga1 and RifRiga2 are inclusive grid
    ''' row indexes, and both date fields come from row RifRiga1 only.
    ''' </summary>
    Private Function ExportRows(ByVal RifRiga1 As Short, ByVal RifRiga2 As Short) As Short
        Dim CodAnag As String = ""
        Dim Nriga As Integer
        Dim i As Integer
        Dim P As Integer
        Dim T As Integer
        Dim DataDoc As String
        Dim k As Integer
        Dim kk As Integer
        Dim StampaMarca As String = ""
        Dim Importo As Decimal
        Dim Dt As String
        Dim NDoc As String = ""
        Dim NArt As String
        Dim NrgNota As Integer
        Dim OrdineClte As String
        Dim FilePrimaNota As String
        Dim CodiceDARE As String = Trim(UCase(txtCodDARE.Text))
        ' Only slots 1 to 9 are filled and written, and element 0 is never used. A slot holds an
        ' account (Part1), an amount (Part2), a one-character side (Part6), a 14-character note
        ' (Part7) and Part5.
        Dim Leggi() As FixedCharLayoutOne = New FixedCharLayoutOne(9) {}
        For Nriga = 1 To 9
            Leggi(Nriga).Part1 = Space(7)
            Leggi(Nriga).Part5 = StringTable.GetString2(360)
            Leggi(Nriga).Part6 = StringTable.GetString2(64)
            Leggi(Nriga).Part2 = StringTable.GetString2(1580)
            Leggi(Nriga).Part7 = Space(14)
            _lineNotes(Nriga) = ""
        Next
        ' Set before the date check and the number check, so both early exits report 0.
        ExportRows = 0
        Dim [Myclass] As New DateFormatter
        'Controllo prima che la data documento sia corretta
        With FlexSource
            ' Dt fills the second date field. When column index 2 is -1, the document date falls
            ' back to Dt and skips the validity check.
            Dt = AppHelpers.NormalizeDateString(.TextMatrix(RifRiga1, _columnIndexes(1)))
            If _columnIndexes(2) > -1 Then
                DataDoc = AppHelpers.NormalizeDateString(.TextMatrix(RifRiga1, _columnIndexes(2)))
                DataDoc = [Myclass].Format(DataDoc, StringTable.GetString2(1090))
                ' An unparsable document date shows a message naming the row and returns 0 before
                ' any table is opened, so nothing is written.
                If Not IsDate(DataDoc) = True Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(587644) & CStr(RifRiga1), vbInformation, StringTable.GetString2(1720))
                    Exit Function
                End If
            Else
                DataDoc = Dt
            End If

            Dim DataD As String = DataDoc
            Dim DataN As String = Dt
            Dim TotImponibile As Decimal
            Dim TotImponibile1 As Decimal
            TotImponibile = 0 : TotImponibile1 = 0
            NrgNota = 0
            OrdineClte = StringTable.GetString2(360)
            FilePrimaNota = StringTable.GetString2(246906)
            ' The inner Do loop reads every row from i through RifRiga2 into consecutive slots,
            ' and i = i + P then moves i past RifRiga2, so one call writes one record. With i=5
            ' and RifRiga2=7, P reaches 4, i becomes 9 and the loop ends.
            For i = RifRiga1 To RifRiga2
                ' Stops a range that runs past the grid's last row.
                If i > .RowCount - 1 Then Exit For
                If _columnIndexes(3) <> -1 Then
                    CodAnag = Trim(.TextMatrix(i, _columnIndexes(3)))
                End If
                P = 0 : T = 0
                Do
                    k = 0
                    kk = 0
                    P = P + 1
                    StampaMarca = ""
                    ' k is the grid row for slot P+T, and T counts extra slots taken by rows split
                    ' into two entries. The rows plus those extra entries must fit in the nine
                    ' slots Leggi holds.
                    k = i + P - 1
                    If k > RifRiga2 Then Exit Do
                    If _columnIndexes(3) <> -1 Then
                        StampaMarca = Trim(.TextMatrix(i + P - 1, _columnIndexes(3)))
                    End If
                    Leggi(P + T).Part5 = StringTable.GetString2(360)
                    If _columnIndexes(11) <> -1 Then
                        Leggi(P + T).Part1 = Trim(.TextMatrix(k, .Cols - 1))
                        ' The amount comes from column index 13 and its side from column index 14.
                        ' A value equal to the txtCodDARE code, ignoring case and outer spaces,
                        ' gets marker 64, and any other value gets marker 46.
                        If _filterByCode Then
                            Importo = CDec(Val(.TextMatrix(k, _columnIndexes(13))))
                            If Trim(UCase(.TextMatrix(k, _columnIndexes(14)))) = CodiceDARE Then
                                Leggi(P + T).Part6 = StringTable.GetString2(64)
                                TotImponibile = TotImponibile + Importo
                            Else
                                Leggi(P + T).Part6 = StringTable.GetString2(46)
                                TotImponibile1 = TotImponibile1 + Importo
                            End If
                        Else
                            Importo = CDec(Val(.TextMatrix(k, _columnIndexes(6))))
                            Leggi(P + T).Part6 = StringTable.GetString2(64)
                            TotImponibile = TotImponibile + Importo
                        End If
                        Leggi(P + T).Part2 = Str(Importo)

                        If _columnIndexes(10) > -1 Then
                            If Trim(Trim(.TextMatrix(k, _columnIndexes(10)))) = "" Then
                                _lineNotes(P + T) = StampaMarca
                                Leggi(P + T).Part7 = StampaMarca
                            Else
                                _lineNotes(P + T) = Trim(.TextMatrix(k, _columnIndexes(10)))
                                Leggi(P + T).Part7 = Trim(.TextMatrix(k, _columnIndexes(10)))
                            End If
                        Else
                            _lineNotes(P + T) = StampaMarca
                            Leggi(P + T).Part7 = StampaMarca
                        End If
                        ' Without _filterByCode, a row yields two entries: the column 6 amount
                        ' already stored with marker 64, and the column 7 amount with marker 46
                        ' for the account in the second-to-last column. T advances only when the
                        ' first slot's account is non-blank, otherwise the second entry overwrites
                        ' that slot.
                        If Not _filterByCode Then
                            If Not Trim(Leggi(P + T).Part1) = "" Then T = T + 1
                            Leggi(P + T).Part1 = Trim(.TextMatrix(k, .Cols - 2))
                            Leggi(P + T).Part5 = StringTable.GetString2(360)
                            Importo = CDec(Val(.TextMatrix(k, _columnIndexes(7))))
                            Leggi(P + T).Part6 = StringTable.GetString2(46)
                            Leggi(P + T).Part2 = Str(Importo)
                            TotImponibile1 = TotImponibile1 + Importo
                        End If
                    Else
                        Leggi(P + T).Part1 = Trim(.TextMatrix(k, .Cols - 1))
                        If _filterByCode Then
                            Importo = CDec(Val(.TextMatrix(k, _columnIndexes(13))))
                            If Trim(UCase(.TextMatrix(k, _columnIndexes(14)))) = CodiceDARE Then
                                Leggi(P + T).Part6 = StringTable.GetString2(64)
                                TotImponibile = TotImponibile + Importo
                            Else
                                Leggi(P + T).Part6 = StringTable.GetString2(46)
                                TotImponibile1 = TotImponibile1 + Importo
                            End If
                        Else
                            ' Only the larger of the two amounts is kept, and a tie goes to column
                            ' 6. Val turns non-numeric text into 0, so values "0" and "150.5" give
                            ' an entry of 150.5 with marker 46.
                            If Val(.TextMatrix(k, _columnIndexes(6))) >= Val(.TextMatrix(k, _columnIndexes(7))) Then
                                Importo = CDec(Val(.TextMatrix(k, _columnIndexes(6))))
                                Leggi(P + T).Part6 = StringTable.GetString2(64)
                                TotImponibile = TotImponibile + Importo
                            Else
                                Importo = CDec(Val(.TextMatrix(k, _columnIndexes(7))))
                                Leggi(P + T).Part6 = StringTable.GetString2(46)
                                TotImponibile1 = TotImponibile1 + Importo
                            End If
                        End If
                        Leggi(P + T).Part2 = Str(Importo)
                    End If

                    ' Runs after both branches for the slot P+T now points to, so after a split
                    ' only the second entry's note is set here. A blank or absent column 10 falls
                    ' back to the column 3 value of row k.
                    If _columnIndexes(10) > -1 Then
                        If Trim(Trim(.TextMatrix(k, _columnIndexes(10)))) = "" Then
                            _lineNotes(P + T) = StampaMarca
                            Leggi(P + T).Part7 = StampaMarca
                        Else
                            _lineNotes(P + T) = Trim(.TextMatrix(k, _columnIndexes(10)))
                            Leggi(P + T).Part7 = Trim(.TextMatrix(k, _columnIndexes(10)))
                        End If
                    Else
                        _lineNotes(P + T) = StampaMarca
                        Leggi(P + T).Part7 = StampaMarca
                    End If
                Loop
                i = i + P
                ' The new document number is the bottom record's number passed through
                ' NormalizeTextSafe and then IncrementWithLimits.
                BatchRunner.OpenTable(StringTable.GetString2(70), True)
                ApolloAPI.sx_GoBottom()
                Dim Nota As String = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                NDoc = AmountFormatter.NormalizeTextSafe(Nota)
                NDoc = AmountFormatter.IncrementWithLimits(NDoc)
                ' When the incremented number equals string-table entry 30804, every table is
                ' closed, the form closes and 0 is returned before anything is appended.
                If NDoc = StringTable.GetString2(30804) Then
                    ApolloAPI.sx_CloseAll()
                    Me.Close()
                    Exit Function
                End If
                ApolloAPI.sx_AppendBlank()

                Dim JournalCode As String = StringTable.GetString2(106)
                ApolloAPI.sx_Replace(StringTable.GetString2(318028), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(JournalCode))



                ' Both date fields drop the separators at positions 3 and 6. Characters 1-2, 4-5
                ' and 7-10 of a ten-character value are joined, in order, into eight characters.
                Dim m As String = Mid(DataD, 1, 2)
                Dim g As String = Mid(DataD, 4, 2)
                Dim a As String = Mid(DataD, 7, 4)
                Dim DataNota As String = m & g & a

                Dim Mese As String = Mid(DataN, 1, 2)
                Dim Giorno As String = Mid(DataN, 4, 2)
                Dim Anno As String = Mid(DataN, 7, 4)
                Dim DataPrimaNota As String = Mese & Giorno & Anno
                ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NDoc)))

                ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataNota))

                ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataPrimaNota))


                ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodAnag))

                ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(88)))
                ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(OrdineClte & Space(2)))
                ' All nine slots are written, and unused ones keep the defaults set at the start.
                ' Slot k goes to the two fields suffixed k-1, so slots 1 to 9 map to suffixes 0 to
                ' 8. Each entry is padded or cut to 7+9+1+14+1 = 32 characters.
                For k = 1 To 9
                    kk = k - 1
                    Dim MerceSca = Mid(Leggi(k).Part1 & Space(7), 1, 7)
                    ' FormatAmountText formats the Str text to width 9, and the result is trimmed
                    ' and repadded so it always takes exactly 9 characters.
                    Dim Imponibile = Mid(Trim(AmountFormatter.FormatAmountText(Leggi(k).Part2, 9)) & Space(9), 1, 9)
                    Dim Esigibilita = Mid(Leggi(k).Part6 & Space(1), 1, 1)
                    Dim OrdineCliente = Mid(Leggi(k).Part7 & Space(14), 1, 14)
                    Dim Scorporo = Mid(Leggi(k).Part5 & Space(1), 1, 1)
                    NArt = StringTable.GetString2(134930) & Trim(Str(kk))
                    ApolloAPI.sx_Replace(NArt, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(MerceSca & Imponibile & Esigibilita & OrdineCliente & Scorporo))
                    NArt = StringTable.GetString2(134940) & Trim(Str(kk))
                    ApolloAPI.sx_Replace(NArt, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_lineNotes(k)))
                Next

                ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)
                ' The record is committed before the work area is switched and closed.
                ApolloAPI.sx_Commit()
                ' Counts written records across calls.
                _exportedBatches = _exportedBatches + 1
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Close()
            Next
        End With
        ' Keeps the number given to the last written record.
        _lastStatus = NDoc
        ApolloAPI.sx_CloseAll()
        ExportRows = 1
    End Function
End Class
End Namespace
