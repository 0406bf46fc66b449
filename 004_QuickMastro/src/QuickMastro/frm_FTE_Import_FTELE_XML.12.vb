' Posts one imported invoice into the accounting tables through the Apollo record API: first two
' movement records in the table opened by key 70, then one register record in the table selected
' by Setting144. The two movement numbers come from the number field of that table's last record,
' each raised with IncrementWithLimits and checked against a limit value before its record is
' appended. The first movement posts the summed rows against _textFifteen, the nine IVA rows and
' the tax counterpart; the second posts the same totals with the customer sign reversed on the
' total line. ParseModeCode produces prgreg, which is stored in the first movement and passed to
' ApplyMode; an ApplyMode result of 3 closes all tables and no register record is written. In a
' read-only session both movement numbers are also queued in PendingRecords.
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' RigaIVA, Cod_Tratt and Desc_Righe are read at indexes 1 to 9, so each array needs at least
    ''' ten elements. RigaIVA entries are changed in place (Part1 and Part6), and the caller's array
    ''' sees those changes. The result is False when the table cannot be opened or when a limit
    ''' check exits early, because the Boolean result is never assigned on those paths. Otherwise it
    ''' is True, including the path where ApplyMode returns 3.
    ''' </summary>
    Private Function WriteFatturaRecords(IndiceFattura As Long,
                                         IdMovimento As Long,
                                         DataFatt As String,
                                         DataRegis As String,
                                         DataCompetenza As String,
                                         subnum As Integer,
                                         TipoRegistro As String,
                                         NotaCredito As Boolean,
                                         Numerofttkk As String,
                                         RagioneSociale As String,
                                         ContoIva As String,
                                         CodiceCliente As String,
                                         TotImporto As Double,
                                         TotIva As Double,
                                         RigaIVA() As Accounting.RecordExporter.FixedCharLayoutOne,
                                         Cod_Tratt() As String,
                                         Desc_Righe() As String,
                                         ProgrArchivio As String) As Boolean


        Dim Margine As Double
        Dim Imposta As String = ""

        Margine = Math.Round(TotImporto - TotIva, 2)
        If listaFATTURE(CInt(IndiceFattura)).IsFatturaOrdinaria Then
            'fattura ordinaria
        Else
            'fattura semplificata
        End If


        ' Takes characters 7 to 10 of DataCompetenza, which is the year when the date has a
        ' two-digit day and month with separators at positions 3 and 6.
        Dim anno As String = Mid(DataCompetenza, 7, 4)
        Dim pnc As String = StringTable.GetString2(132828)
        ' When subnum is 2 or more, the number is appended to the base code, so subnum 2 gives the
        ' base code followed by "2". A subnum of 1 or less uses the base code alone.
        If subnum > 1 Then
            pnc = StringTable.GetString2(132828) + subnum.ToString
        End If
        ' prgreg starts at 0 and is handed to ParseModeCode with the code. Its value afterwards is
        ' stored in the first movement and passed to ApplyMode.
        Dim prgreg As Integer = 0
        ModeRouting.ModeRouter.ParseModeCode(pnc, prgreg)

        Dim DataFTApp As String
        Dim DataRegApp As String

        ' Starting number, kept only when the movement table has no last record to read.
        Dim NumerottK As String = StringTable.GetString2(894)

        Dim Str_Conto, Str_Importo, Str_Campo3, Str_Campo4, Str_Campo5, Str_Campo6, Str_Campo7, Str_NomeCampo As String

        Dim Totale_Appo As Double = 0
        Dim Appo_NumerottK As String = ""

        Dim Conto_Controp As String = _textTen
        Dim SegnoIva As String = StringTable.GetString2(46)
        Dim SegnoCliente As String = StringTable.GetString2(64)
        Dim Prefisso_Desc As String = StringTable.GetString2(483188)

        ' A credit note swaps the counterpart account, both signs and the description prefix, so
        ' every line below posts on the opposite side.
        If NotaCredito Then
            Conto_Controp = _textEleven
            SegnoIva = StringTable.GetString2(64)
            SegnoCliente = StringTable.GetString2(46)
            Prefisso_Desc = StringTable.GetString2(251614)
        End If

        Dim DescrizioneMov As String = Prefisso_Desc + Numerofttkk + StringTable.GetString2(480) + _textSixteen

        Dim Imponibile_sumaddebitipiu As Double = 0
        Dim imposta_sumaddebitipiu As Double = 0

        Dim TOTALEINTEFATTURA As Double

        Dim Esito As Integer
        Dim NumeroRiga As String


        ' Only rows with a non-blank Part1 are touched. Rows whose description passes the test are
        ' moved to _textEight and their Part2 and Part4 amounts are summed. All other rows get
        ' seven spaces as account, which later makes them skip their description field. Example:
        ' one passing row with Part2 100 and Part4 22 gives 100 and 22.
        For i As Integer = 1 To 9
            If Trim(New String(RigaIVA(i).Part1)) <> "" Then
                If Not Desc_Righe(i).Contains(StringTable.GetString2(318524)) And
                                Desc_Righe(i).Contains(StringTable.GetString2(944362)) And Desc_Righe(i).StartsWith(StringTable.GetString2(507494)) Then
                    RigaIVA(i).Part1 = _textEight
                    Imponibile_sumaddebitipiu = Math.Round(Imponibile_sumaddebitipiu + Val(New String(RigaIVA(i).Part2)), 2)
                    imposta_sumaddebitipiu = Math.Round(imposta_sumaddebitipiu + Val(New String(RigaIVA(i).Part4)), 2)
                Else
                    RigaIVA(i).Part1 = Space(7)
                End If
                ' Each row's sign is set opposite to the customer sign, so the rows balance the
                ' total line written with SegnoCliente.
                If SegnoCliente = StringTable.GetString2(46) Then
                    RigaIVA(i).Part6 = StringTable.GetString2(64)
                Else
                    RigaIVA(i).Part6 = StringTable.GetString2(46)
                End If
            End If
        Next i


        ' With the sums above, 100 + 22 gives a total of 122. Only the passing rows count;
        ' TotImporto is not used here.
        TOTALEINTEFATTURA = Math.Round(Imponibile_sumaddebitipiu + imposta_sumaddebitipiu, 2)

        Dim intestazione_TOTIVA As String = ""
        Dim intestazione_TOTIMP As String = ""

        If Data.BatchRunner.OpenTable(StringTable.GetString2(70), True) Then

            ' The number is read from the last record; on an empty table the starting value from
            ' above is kept.
            Apollo.ApolloAPI.sx_GoBottom()

            Dim Appo_NumerottK2, DescrizioneMov2, NumeroFattura2, RiferimentoArchivio, Appo_Numero As String

            If Apollo.ApolloAPI.sx_Eof() = 0 Then
                Appo_Numero = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                NumerottK = Formatting.AmountFormatter.NormalizeTextSafe(Appo_Numero)
            End If

            NumerottK = Formatting.AmountFormatter.IncrementWithLimits(NumerottK)

            ' At the numbering limit, for this number or the one after it, close and leave before
            ' anything is appended.
            If NumerottK = StringTable.GetString2(30804) OrElse Formatting.AmountFormatter.IncrementWithLimits(NumerottK) = StringTable.GetString2(30804) Then
                Apollo.ApolloAPI.sx_Close()
                Exit Function
            End If


            intestazione_TOTIMP = NumerottK
            Appo_NumerottK = Formatting.AmountFormatter.FormatNumberText(NumerottK)

            ' AppendBlank creates the new record, and each sx_Replace below fills one field of it
            ' by name.
            Apollo.ApolloAPI.sx_AppendBlank()

            ' Keeps positions 1-2, 4-5 and 7-10, dropping the separators at positions 3 and 6, so
            ' a ten-character date becomes eight characters.
            DataFTApp = Mid(DataFatt, 1, 2) + Mid(DataFatt, 4, 2) + Mid(DataFatt, 7, 4)
            DataRegApp = Mid(DataRegis, 1, 2) + Mid(DataRegis, 4, 2) + Mid(DataRegis, 7, 4)

            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Appo_NumerottK))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataFTApp))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataRegApp))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DescrizioneMov))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pnc))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(58)))

            Str_Conto = Mid(_textFifteen, 1, 7)
            ' Str puts a leading space before positive numbers, so the text is trimmed, then
            ' padded and cut to exactly 9 characters. The total line is 7 account + 9 amount + 1
            ' sign characters.
            Str_Importo = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(TOTALEINTEFATTURA), 9)) + Space(9), 1, 9)
            Str_Campo3 = Mid(SegnoCliente, 1, 1)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Conto + Str_Importo + Str_Campo3))


            ' Each row field is 7 account + 9 amount + 1 sign + 14 text + 1 flag characters. Blank
            ' rows are written too, with a blank account.
            For i As Integer = 1 To 9
                Str_Conto = Mid(New String(RigaIVA(i).Part1), 1, 7)
                Str_Importo = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(RigaIVA(i).Part2), 9)) + Space(9), 1, 9)
                Str_Campo3 = Mid(New String(RigaIVA(i).Part6), 1, 1)
                Str_Campo4 = Mid(New String(RigaIVA(i).Part7), 1, 14)
                Str_Campo5 = Mid(New String(RigaIVA(i).Part5), 1, 1)
                Str_NomeCampo = StringTable.GetString2(134930) + Trim(Str(i))
                Apollo.ApolloAPI.sx_Replace(Str_NomeCampo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Conto + Str_Importo + Str_Campo3 + Str_Campo4 + Str_Campo5))

                Dim Str_NomeCampoDesc As String = StringTable.GetString2(134940) + Trim(Str(i))
                ' The tail kept from the row description starts at the separator and includes it.
                ' A separator at position 0 or no separator leaves the tail empty.
                Dim PosSep As Integer = Desc_Righe(i).IndexOf(StringTable.GetString2(1474))
                Dim Str_Coda As String = ""
                If PosSep > 0 Then Str_Coda = Desc_Righe(i).Substring(PosSep)

                ' Rows blanked in the first loop get no description field, so only rows moved to
                ' _textEight carry one.
                If Trim(Str_Conto) <> "" Then
                    Dim Str_Valore As String = StringTable.GetString2(1007464) + Str_Coda
                    If subnum > 1 Then
                        Str_Valore = StringTable.GetString2(507494) + subnum.ToString().Trim() + StringTable.GetString2(501044) + Str_Coda
                    End If
                    Apollo.ApolloAPI.sx_Replace(Str_NomeCampoDesc, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Valore))
                End If
            Next i

            ' Counterpart line: the summed tax on Conto_Controp with SegnoIva, with the first 14
            ' characters of the movement description.
            Str_Conto = Mid(Conto_Controp, 1, 7)
            Str_Importo = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(imposta_sumaddebitipiu), 9)) + Space(9), 1, 9)
            Str_Campo3 = Mid(SegnoIva, 1, 1)
            Str_Campo4 = Mid(DescrizioneMov, 1, 14)
            Str_Campo5 = StringTable.GetString2(360)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Conto + Str_Importo + Str_Campo3 + Str_Campo4 + Str_Campo5))

            ' The first movement stores prgreg minus HeaderRowHeight; the second movement stores 0
            ' in the same field.
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), prgreg - SessionState.AppState.HeaderRowHeight)
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)

            NumerottK = Formatting.AmountFormatter.IncrementWithLimits(NumerottK)

            ' The limit was checked for this number before the counterpart entry was appended.
            If NumerottK = StringTable.GetString2(30804) Then
                Apollo.ApolloAPI.sx_Close()
                Exit Function
            End If

            intestazione_TOTIVA = NumerottK
            Appo_NumerottK2 = Formatting.AmountFormatter.FormatNumberText(NumerottK)
            ' The second movement gets its own number, a prefixed description and the base code,
            ' with subnum appended when it is 2 or more, in the same way as pnc.
            DescrizioneMov2 = StringTable.GetString2(1007510) + DescrizioneMov
            NumeroFattura2 = StringTable.GetString2(507494)
            If subnum > 1 Then
                NumeroFattura2 = StringTable.GetString2(507494) + subnum.ToString
            End If

            Apollo.ApolloAPI.sx_AppendBlank()

            DataFTApp = Mid(DataFatt, 1, 2) + Mid(DataFatt, 4, 2) + Mid(DataFatt, 7, 4)
            DataRegApp = Mid(DataRegis, 1, 2) + Mid(DataRegis, 4, 2) + Mid(DataRegis, 7, 4)

            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Appo_NumerottK2))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataFTApp))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataRegApp))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DescrizioneMov2))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NumeroFattura2))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)

            Str_Conto = Mid(_textFifteen, 1, 7)
            Str_Importo = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(TOTALEINTEFATTURA), 9)) + Space(9), 1, 9)
            ' The total line repeats the first movement's amount with the sign opposite to
            ' SegnoCliente, reversing it.
            If SegnoCliente = StringTable.GetString2(64) Then
                Str_Campo3 = StringTable.GetString2(46)
            Else
                Str_Campo3 = StringTable.GetString2(64)
            End If
            Str_Campo4 = Space(14)
            Str_Campo5 = StringTable.GetString2(360)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Conto + Str_Importo + Str_Campo3 + Str_Campo4 + Str_Campo5))

            ' Str_Campo4 (14 spaces) and Str_Campo5 from the total line are reused unchanged for
            ' this line and the ContoIva line. Str_Campo3 is the full SegnoCliente here, not cut
            ' to one character.
            Str_Conto = Mid(_textEight, 1, 7)
            Str_Importo = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(Imponibile_sumaddebitipiu), 9)) + Space(9), 1, 9)
            Str_Campo3 = SegnoCliente
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135268), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Conto + Str_Importo + Str_Campo3 + Str_Campo4 + Str_Campo5))

            Str_Conto = Mid(ContoIva, 1, 7)
            Str_Importo = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(imposta_sumaddebitipiu), 9)) + Space(9), 1, 9)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(589642), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Conto + Str_Importo + Str_Campo3 + Str_Campo4 + Str_Campo5))

            ' Links both movements: archive progressive, first number, second number and
            ' NumeroFattura2, joined by the same separator that is searched for in the row
            ' descriptions.
            RiferimentoArchivio = ProgrArchivio + StringTable.GetString2(1474) + Appo_NumerottK + StringTable.GetString2(1474) + Appo_NumerottK2 + StringTable.GetString2(1474) + NumeroFattura2
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RiferimentoArchivio))

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()
        Else
            Return False 'se la tabella non esiste
        End If

        ' Esito is reset before ApplyMode so the test below reads only the value that call leaves
        ' in it.
        Esito = 0
        ModeRouting.ModeRouter.ApplyMode(prgreg, Esito, StringTable.GetString2(70))

        ' A result of 3 closes every open table and skips the register record, yet the function
        ' still returns True.
        If Esito = 3 Then
            Apollo.ApolloAPI.sx_CloseAll()
        Else
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()
            NumeroRiga = ""
            ' On an empty register table NumeroRiga stays empty, Val gives 0, and the new row
            ' number is 1.
            If Apollo.ApolloAPI.sx_Eof() = 0 Then NumeroRiga = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010)))
            NumeroRiga = CStr(Val(NumeroRiga) + 1)
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_AppendBlank()

            DataFTApp = Mid(DataFatt, 1, 2) + Mid(DataFatt, 4, 2) + Mid(DataFatt, 7, 4)
            ' Here the second date comes from DataCompetenza, not from DataRegis as in the
            ' movements.
            DataRegApp = Mid(DataCompetenza, 1, 2) + Mid(DataCompetenza, 4, 2) + Mid(DataCompetenza, 7, 4)

            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumber(NumeroRiga)))
            ' The register record points to the first movement through its formatted number.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Appo_NumerottK))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Numerofttkk))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataFTApp))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataRegApp))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DescrizioneMov))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RagioneSociale))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(anno))

            ' Two register types are written as they are; any other value is stored as the same
            ' fallback string used in the movement description.
            If TipoRegistro = StringTable.GetString2(64) Then
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
            ElseIf TipoRegistro = StringTable.GetString2(106) Then
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            End If

            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(490652), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))

            Str_Conto = Mid(_textFifteen, 1, 7)
            ' The register total uses the TotImporto parameter, not the sum of the passing rows
            ' used in the movements.
            Str_Importo = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(TotImporto), 9)) + Space(9), 1, 9)
            Str_Campo3 = Mid(SegnoCliente, 1, 1)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Conto + Str_Importo + Str_Campo3))

            ' Register rows are 7 account + 9 amount + 3 code + 9 tax + 1 + 1 + 14 characters.
            ' Part6 holds the sign set in the first loop only for rows that had an account then.
            For i As Integer = 1 To 9
                Str_Conto = Mid(New String(RigaIVA(i).Part1), 1, 7)
                Str_Importo = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(RigaIVA(i).Part2), 9)) + Space(9), 1, 9)
                Str_Campo3 = Mid(Trim(New String(RigaIVA(i).Part3)) + Space(3), 1, 3)
                ' When both the treatment code and the tax amount read as zero, the tax text is
                ' only trimmed and padded, not passed through FormatAmountText.
                If Val(Cod_Tratt(i)) = 0 And Val(New String(RigaIVA(i).Part4)) = 0 Then
                    Str_Campo4 = Mid(Trim(New String(RigaIVA(i).Part4)) + Space(9), 1, 9)
                Else
                    Str_Campo4 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(RigaIVA(i).Part4), 9)) + Space(9), 1, 9)
                End If
                Str_Campo5 = Mid(New String(RigaIVA(i).Part5), 1, 1)
                Str_Campo6 = Mid(New String(RigaIVA(i).Part6), 1, 1)
                Str_Campo7 = Mid(New String(RigaIVA(i).Part7), 1, 14)
                Str_NomeCampo = StringTable.GetString2(134930) + Trim(Str(i))
                Apollo.ApolloAPI.sx_Replace(Str_NomeCampo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_Conto + Str_Importo + Str_Campo3 + Str_Campo4 + Str_Campo5 + Str_Campo6 + Str_Campo7))

                Dim Str_NomeCampoTratt As String = StringTable.GetString2(135162) + Trim(Str(i))
                ' The treatment code is trimmed, padded and cut to exactly 6 characters in its own
                ' numbered field.
                Dim Str_ValoreTratt As String = Mid(Trim(Cod_Tratt(i)) + Space(6), 1, 6)
                Apollo.ApolloAPI.sx_Replace(Str_NomeCampoTratt, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str_ValoreTratt))
            Next i

            ' Commit runs before the close, so the register record is saved only on this path; the
            ' movement table was closed earlier without an explicit commit.
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()

            ' In a read-only session each movement number, unformatted, is queued with the same
            ' detail and the session's archive document type.
            If SessionState.AppState.IsReadOnly Then
                Dim RecordFattura As New DataFileTools.FileHelper.RecordEntry()
                RecordFattura.Title = intestazione_TOTIMP
                RecordFattura.Detail = StringTable.GetString2(342)
                RecordFattura.Note = SessionState.AppState.ArchiveDocumentType
                PendingRecords.Add(RecordFattura)
                RecordFattura = New DataFileTools.FileHelper.RecordEntry()
                RecordFattura.Title = intestazione_TOTIVA
                RecordFattura.Detail = StringTable.GetString2(342)
                RecordFattura.Note = SessionState.AppState.ArchiveDocumentType
                PendingRecords.Add(RecordFattura)
            End If
        End If

        Return True
    End Function
End Class
End Namespace
