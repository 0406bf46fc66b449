' Collects the form's text boxes into fixed-width row strings and writes them, along with the
' header fields and totals, into one table record through the Apollo API. Each column is built the
' same way: the box text is trimmed, padded with spaces and cut to an exact width, so each row
' string has a constant length whatever was typed. All row strings are built before the table is
' touched. Writing happens only when BatchRunner.RunRouteSequence returns True. The code then
' reuses the record found by LookupKey or appends a new one, writes every field, commits and
' closes.
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports Resources2

Namespace BankForms
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Reads only the form's controls and LookupKey and takes no arguments; when RunRouteSequence
    ''' returns False it builds the strings but writes nothing.
    ''' </summary>
    Private Sub SaveRecords()
        ' v is scratch space for each normalized amount, and later holds the record key written to
        ' the first field.
        Dim i As Short, v As String
        ' Only the indices the loops fill are written out: TmpField 0 to 5, TmpErario 0 to 3,
        ' TmpInps 0 to 3, TmpRegione 0 to 3, TmpEntiLoc 0 to 2, TmpINAIL 0 to 1.
        Dim TmpField(7) As String
        Dim TmpErario(5) As String
        Dim TmpInps(5) As String
        Dim TmpRegione(4) As String
        Dim TmpEntiLoc(4) As String
        Dim TmpINAIL(4) As String
        For i = 0 To 5
            ' Each column uses the pattern Mid(Trim(x) + Space(n), 1, n): "123" with n = 6 becomes
            ' "123   ", "ABCDEFGH" becomes "ABCDEF", and an empty box becomes six spaces. A
            ' TmpField row is therefore always 6+8+4+15+15 = 48 characters.
            TmpField(i) = Mid(Trim(txtCodTrib(i).Text) + Space(6), 1, 6)
            TmpField(i) = TmpField(i) + Mid(Trim(txtRate(i).Text) + Space(8), 1, 8)
            TmpField(i) = TmpField(i) + Mid(Trim(txtAnno(i).Text) + Space(4), 1, 4)
            ' Amounts pass through NormalizeDecimalText before padding, so the 15-character column holds the
            ' converted text, not the text as typed.
            v = AmountFormatter.NormalizeDecimalText(CStr(txtDebito(i).Text))
            ' A normalized amount longer than 15 characters loses its rightmost characters, so the
            ' column width never changes.
            TmpField(i) = TmpField(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
            v = AmountFormatter.NormalizeDecimalText(CStr(txtCredito(i).Text))
            TmpField(i) = TmpField(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
        Next
        ' TmpErario rows are 5+6+20+8+8+15+15 = 77 characters; their two amount columns come from
        ' inpsDebito and inpsCredito.
        For i = 0 To 3
            TmpErario(i) = Mid(Trim(RemarkBoxes(i).Text) + Space(5), 1, 5)
            TmpErario(i) = TmpErario(i) + Mid(Trim(AmountBoxes(i).Text) + Space(6), 1, 6)
            TmpErario(i) = TmpErario(i) + Mid(Trim(NoteBoxes(i).Text) + Space(20), 1, 20)
            TmpErario(i) = TmpErario(i) + Mid(Trim(CodeBoxes(i).Text) + Space(8), 1, 8)
            TmpErario(i) = TmpErario(i) + Mid(Trim(DateBoxes(i).Text) + Space(8), 1, 8)
            v = AmountFormatter.NormalizeDecimalText(CStr(inpsDebito(i).Text))
            TmpErario(i) = TmpErario(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
            v = AmountFormatter.NormalizeDecimalText(CStr(inpsCredito(i).Text))
            TmpErario(i) = TmpErario(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
        Next
        ' TmpInps rows are filled from the regioni boxes and are 5+6+8+4+15+15 = 53 characters.
        For i = 0 To 3
            TmpInps(i) = Mid(Trim(regioniCodice(i).Text) + Space(5), 1, 5)
            TmpInps(i) = TmpInps(i) + Mid(Trim(regioniTributo(i).Text) + Space(6), 1, 6)
            TmpInps(i) = TmpInps(i) + Mid(Trim(regioniRateazione(i).Text) + Space(8), 1, 8)
            TmpInps(i) = TmpInps(i) + Mid(Trim(regioniAnno(i).Text) + Space(4), 1, 4)
            v = AmountFormatter.NormalizeDecimalText(CStr(regioniDebito(i).Text))
            TmpInps(i) = TmpInps(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
            v = AmountFormatter.NormalizeDecimalText(CStr(regioniCredito(i).Text))
            TmpInps(i) = TmpInps(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
        Next
        For i = 0 To 3
            TmpRegione(i) = Mid(Trim(HandlingBoxes(i).Text) + Space(5), 1, 5)
            ' The four one-character columns keep only the first character of the trimmed text, or
            ' a space when the box is empty. The full row is 5+1+1+1+1+4+6+8+4+15+15 = 61
            ' characters.
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(SummaryBoxes(i).Text) + Space(1), 1, 1)
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(LedgerBoxes(i).Text) + Space(1), 1, 1)
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(TaxBoxes(i).Text) + Space(1), 1, 1)
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(ExportBoxes(i).Text) + Space(1), 1, 1)
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(ArchiveBoxes(i).Text) + Space(4), 1, 4)
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(ImportBoxes(i).Text) + Space(6), 1, 6)
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(ReportBoxes(i).Text) + Space(8), 1, 8)
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(ShippingBoxes(i).Text) + Space(4), 1, 4)
            v = AmountFormatter.NormalizeDecimalText(CStr(ReceiptBoxes(i).Text))
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
            v = AmountFormatter.NormalizeDecimalText(CStr(InvoiceBoxes(i).Text))
            TmpRegione(i) = TmpRegione(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
        Next
        For i = 0 To 2
            ' TmpEntiLoc rows are 6+10+5+8+20+15+15 = 79 characters.
            TmpEntiLoc(i) = Mid(Trim(SortBoxes(i).Text) + Space(6), 1, 6)
            TmpEntiLoc(i) = TmpEntiLoc(i) + Mid(Trim(inailNumero(i).Text) + Space(10), 1, 10)
            TmpEntiLoc(i) = TmpEntiLoc(i) + Mid(Trim(SearchBoxes(i).Text) + Space(5), 1, 5)
            TmpEntiLoc(i) = TmpEntiLoc(i) + Mid(Trim(inailRiferimento(i).Text) + Space(8), 1, 8)
            TmpEntiLoc(i) = TmpEntiLoc(i) + Mid(Trim(FilterBoxes(i).Text) + Space(20), 1, 20)
            v = AmountFormatter.NormalizeDecimalText(CStr(inailDebito(i).Text))
            TmpEntiLoc(i) = TmpEntiLoc(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
            v = AmountFormatter.NormalizeDecimalText(CStr(inailCredito(i).Text))
            TmpEntiLoc(i) = TmpEntiLoc(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
        Next
        For i = 0 To 1
            ' TmpINAIL rows are 6+6+8+10+8+8+15+15 = 76 characters.
            TmpINAIL(i) = Mid(Trim(TotalBoxes(i).Text) + Space(6), 1, 6)
            TmpINAIL(i) = TmpINAIL(i) + Mid(Trim(StatusBoxes(i).Text) + Space(6), 1, 6)
            TmpINAIL(i) = TmpINAIL(i) + Mid(Trim(ValueBoxes(i).Text) + Space(8), 1, 8)
            TmpINAIL(i) = TmpINAIL(i) + Mid(Trim(DiscountBoxes(i).Text) + Space(10), 1, 10)
            TmpINAIL(i) = TmpINAIL(i) + Mid(Trim(TitleBoxes(i).Text) + Space(8), 1, 8)
            TmpINAIL(i) = TmpINAIL(i) + Mid(Trim(NameBoxes(i).Text) + Space(8), 1, 8)
            v = AmountFormatter.NormalizeDecimalText(CStr(PriceBoxes(i).Text))
            TmpINAIL(i) = TmpINAIL(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
            v = AmountFormatter.NormalizeDecimalText(CStr(QuantityBoxes(i).Text))
            TmpINAIL(i) = TmpINAIL(i) + Mid(Trim(CStr(v)) + Space(15), 1, 15)
        Next
        ' Everything below depends on this call returning True; otherwise the strings built above
        ' are discarded.
        If BatchRunner.RunRouteSequence(StringTable.GetString2(70), True) Then
            ' Trim makes a key made only of spaces count as no key. With a key, a successful seek
            ' leaves the found record current, so the fields below overwrite it. A failed seek
            ' appends a blank record, and the key is written into it.
            If Trim(LookupKey) <> "" Then
                If Not Apollo.ApolloAPI.sx_Seek(LookupKey) Then
                    Apollo.ApolloAPI.sx_AppendBlank()
                End If
                v = Trim(LookupKey)
            Else
                ' Without a key, the next number comes from the last record. GoBottom moves there;
                ' if sx_Eof is nonzero afterwards there is no record to read, and a fixed starting
                ' value is used.
                Apollo.ApolloAPI.sx_GoBottom()
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    v = StringTable.GetString2(60844)
                Else
                    ' The last record's key field is read, converted with Val, incremented and
                    ' formatted. For example, "0041" gives 41 + 1 = 42. Val stops at the first
                    ' character it cannot parse, so a non-numeric key reads as 0 and gives 1. CInt
                    ' fails if the result is outside Integer range.
                    v = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(476190)).Trim) + 1).ToString(StringTable.GetString2(894))
                End If
                ' The append must come after the read above, because it moves to the new blank
                ' record and the last key could no longer be read.
                Apollo.ApolloAPI.sx_AppendBlank()
            End If
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476190), 1024, ByteConverter.ToDefaultBytes(v))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476206), 1024, ByteConverter.ToDefaultBytes(UCase(txtDataF24.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(425242), 1024, ByteConverter.ToDefaultBytes(UCase(txtAnnoNonCoincidente.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476224), 1024, ByteConverter.ToDefaultBytes(UCase(txtCodBanca.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476244), 1024, ByteConverter.ToDefaultBytes(UCase(txtCAB.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476254), 1024, ByteConverter.ToDefaultBytes(UCase(txtDelegaIrrevocabile.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476274), 1024, ByteConverter.ToDefaultBytes(UCase(txtAgenzia.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476296), 1024, ByteConverter.ToDefaultBytes(UCase(txtProvBanca.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476318), 1024, ByteConverter.ToDefaultBytes(UCase(txtCodFiscale.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476342), 1024, ByteConverter.ToDefaultBytes(UCase(txtCodFiscaleErede.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476360), 1024, ByteConverter.ToDefaultBytes(UCase(txtCodIdentificativo.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476380), 1024, ByteConverter.ToDefaultBytes(UCase(txtCognome.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(153808), 1024, ByteConverter.ToDefaultBytes(UCase(txtNome.Text)))
            ' This is the only header field written without UCase, so its text is stored as typed.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476398), 1024, ByteConverter.ToDefaultBytes(Me.txtDataNascita.Text))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415258), 1024, ByteConverter.ToDefaultBytes(UCase(txtSesso.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476416), 1024, ByteConverter.ToDefaultBytes(UCase(txtComuneNascita.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476438), 1024, ByteConverter.ToDefaultBytes(UCase(txtProvNascita.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476460), 1024, ByteConverter.ToDefaultBytes(UCase(txtComuneFiscale.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476480), 1024, ByteConverter.ToDefaultBytes(UCase(txtProvFiscale.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476500), 1024, ByteConverter.ToDefaultBytes(UCase(txtViaFiscale.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476520), 1024, ByteConverter.ToDefaultBytes(UCase(erarioCodUfficio.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476544), 1024, ByteConverter.ToDefaultBytes(UCase(erarioCodAtto.Text)))
            ' The fixed-width row strings go one per field, in index order, so each field receives
            ' exactly the layout built in the loops.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476562), 1024, ByteConverter.ToDefaultBytes(TmpField(0)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476582), 1024, ByteConverter.ToDefaultBytes(TmpField(1)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476602), 1024, ByteConverter.ToDefaultBytes(TmpField(2)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476622), 1024, ByteConverter.ToDefaultBytes(TmpField(3)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476642), 1024, ByteConverter.ToDefaultBytes(TmpField(4)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476662), 1024, ByteConverter.ToDefaultBytes(TmpField(5)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476682), 1024, ByteConverter.ToDefaultBytes(TmpErario(0)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476698), 1024, ByteConverter.ToDefaultBytes(TmpErario(1)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476714), 1024, ByteConverter.ToDefaultBytes(TmpErario(2)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476730), 1024, ByteConverter.ToDefaultBytes(TmpErario(3)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476746), 1024, ByteConverter.ToDefaultBytes(TmpInps(0)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476768), 1024, ByteConverter.ToDefaultBytes(TmpInps(1)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476790), 1024, ByteConverter.ToDefaultBytes(TmpInps(2)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476812), 1024, ByteConverter.ToDefaultBytes(TmpInps(3)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476834), 1024, ByteConverter.ToDefaultBytes(TmpRegione(0)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476848), 1024, ByteConverter.ToDefaultBytes(TmpRegione(1)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476862), 1024, ByteConverter.ToDefaultBytes(TmpRegione(2)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476876), 1024, ByteConverter.ToDefaultBytes(TmpRegione(3)))
            ' Numeric fields go through sx_PutDouble. Val returns 0 for empty or non-numeric text.
            ' It accepts only a period as the decimal point, so any comma left after normalizing
            ' would cut the number there.
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(476890), Val(AmountFormatter.NormalizeDecimalText(txtDetrazioneICI.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476912), 1024, ByteConverter.ToDefaultBytes(TmpEntiLoc(0)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476930), 1024, ByteConverter.ToDefaultBytes(TmpEntiLoc(1)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476948), 1024, ByteConverter.ToDefaultBytes(TmpEntiLoc(2)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476966), 1024, ByteConverter.ToDefaultBytes(TmpINAIL(0)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(476984), 1024, ByteConverter.ToDefaultBytes(TmpINAIL(1)))
            ' The seven balance boxes are stored as numbers the same way, after all the row
            ' strings.
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(477002), Val(AmountFormatter.NormalizeDecimalText(erarioSaldo.Text)))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(477020), Val(AmountFormatter.NormalizeDecimalText(inpsSaldo.Text)))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(477038), Val(AmountFormatter.NormalizeDecimalText(regioniSaldoEF.Text)))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(477056), Val(AmountFormatter.NormalizeDecimalText(entiSaldoGH.Text)))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(477074), Val(AmountFormatter.NormalizeDecimalText(inailSaldoIL.Text)))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(477092), Val(AmountFormatter.NormalizeDecimalText(altriSaldoMN.Text)))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(477110), Val(AmountFormatter.NormalizeDecimalText(SaldoFinale.Text)))
            ' Commit follows the last field write and Close follows Commit, so the table is closed
            ' only after every value above has been committed.
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Close()
        End If
    End Sub
End Class
End Namespace
