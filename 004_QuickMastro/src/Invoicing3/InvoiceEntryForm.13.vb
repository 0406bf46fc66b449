' Posts one invoice as an accounting movement in two record areas, and returns True only when both
' records are committed and the document counter has been raised. First, cause codes are read from
' records 1 and 2 of a settings table, and that table is closed. A header record is then appended
' to a second table under a key one above the current highest key. Next, a detail record with the
' next document progressive is appended to a third area. Any exception before the commit shows a
' message and returns False. After the commit, the counter field is incremented, and in read-only
' mode a one-entry export file is written.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports DataFileTools
Imports Formatting
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
    Inherits Form

    Private Function Contabilizza(strDataDoc As String, strIdTrx As String, strProgressivo As String, strNote As String, strTotale As String, strImportoConta As String, strImportoEle As String, strImposta As String, strCodIVA As String) As Boolean
        ' This list is late-bound through Object and only receives an entry in read-only mode, so
        ' the export at the end holds at most one record.
        Dim Contabilizzazioni As Object = New List(Of FileHelper.RecordEntry)


        Dim Speciale As String = Space(7)
        ' Val stops at the first character it cannot parse and reads only a period as the decimal
        ' separator, so "122.00" gives 122 but "122,00" also gives 122.
        Dim vdbl_Conta As Decimal = Val(strImportoConta)
        Dim vdbl_Ele As Decimal = Val(strImportoEle)
        Dim vdbl_Special As Decimal = 0
        Dim vdbl_Imposta As Decimal = Val(strImposta)
        Dim vdbl_Totale As Decimal = Val(strTotale)
        ' The taxable amount is derived rather than passed in; for example, a total of "122.00"
        ' and a tax of "22.00" give 100.
        Dim vdbl_Imponibile As Decimal = vdbl_Totale - vdbl_Imposta

        Dim SegnoDare As String = StringTable.GetString2(64)
        Dim SegnoAvere As String = StringTable.GetString2(64)
        Dim sgnCns As String = StringTable.GetString2(46)

        ' If the settings table cannot be opened, nothing is written and the function falls
        ' through to the final Return False.
        If BatchRunner.OpenReportAmountColumnTable("", True) Then
            sx_Go(1)
            Dim CausaleDebito As String
            CausaleDebito = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(233752)).Trim()
            Dim CausaleCredito As String
            CausaleCredito = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93816)).Trim()
            Dim CausaleIVA As String
            CausaleIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(233776)).Trim()

            sx_Go(2)
            Dim CausaleSPESE As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93816)).Trim()

            ' The settings area is closed before the posting tables are opened, so every later sx_
            ' call acts on the areas selected below.
            sx_Close()


            ' Both the handle acquisition and the table open must succeed; otherwise the function
            ' skips all writes and returns False.
            If BatchRunner.AcquireTertiaryHandle(StringTable.GetString2(70)) <> 0 AndAlso BatchRunner.OpenTable(StringTable.GetString2(70), True) Then


                Dim Ws_ProgrDocumPrimannota As Integer
                Ws_ProgrDocumPrimannota = 0

                Dim Key As String = StringTable.GetString2(233792)

                ModeRouter.ParseModeCode(Key, Ws_ProgrDocumPrimannota)

                Dim Ws_progr As Integer = 0
                ' ApplyMode fills Ws_progr from the parsed progressive, and a result of 3 aborts
                ' the posting before any record is appended.
                ModeRouter.ApplyMode(Ws_ProgrDocumPrimannota, Ws_progr, StringTable.GetString2(70))

                If Ws_progr = 3 Then
                    Return False
                End If


                ' A zero total is refused; this also covers a non-numeric total, because Val
                ' returns 0 for it.
                If Val(strTotale) = 0 Then
                    Return False
                End If

                Dim Wk_ContoCliForn As String = StringTable.GetString2(894)


                ' With the area ordered by this tag, GoBottom lands on the highest key. An empty
                ' area reports Eof, and the key then stays at its default before being
                ' incremented.
                sx_Select(BatchRunner.LastIndexThird)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

                sx_GoBottom()
                If sx_Eof() = 0 Then
                    Key = sx_GetString(StringTable.GetString2(134854))
                    Wk_ContoCliForn = AmountFormatter.NormalizeTextSafe(Key)
                End If

                Wk_ContoCliForn = AmountFormatter.IncrementWithLimits(Wk_ContoCliForn)

                ' When IncrementWithLimits returns this value, no higher key can be allocated and
                ' the posting is refused.
                If Wk_ContoCliForn = StringTable.GetString2(30804) Then
                    Return False
                End If

                Dim strDocum As String = ""
                Dim Wk_Promemoria As String = AmountFormatter.FormatNumberText(Wk_ContoCliForn)

                Try

                    sx_AppendBlank()


                    Dim strDataDocA As String
                    Dim strDataDocE As String
                    ' For a date shaped dd?mm?yyyy, characters 1-2, 4-5 and 7-10 are joined
                    ' without separators into eight characters. Both date fields receive the same
                    ' value.
                    strDataDocA = Mid(strDataDoc, 1, 2) & Mid(strDataDoc, 4, 2) & Mid(strDataDoc, 7, 4)
                    strDataDocE = Mid(strDataDoc, 1, 2) & Mid(strDataDoc, 4, 2) & Mid(strDataDoc, 7, 4)

                    sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(Wk_Promemoria))
                    sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(strDataDocA))
                    sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(strDataDocE))

                    sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(strNote))

                    sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(233792)))
                    sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))

                    Dim operContro As String

                    ' Exactly one cause is chosen for the total line. The first branch wins when
                    ' the counted amount is nonzero or both other amounts are zero. The later
                    ' branches run only while strDocum is still empty, and strDocum is reused for
                    ' the detail record's first line.
                    If vdbl_Conta <> 0 Or (vdbl_Ele = 0 And vdbl_Special = 0) Then
                        strDocum = CausaleCredito
                        operContro = Mid(CausaleCredito, 1, 7)
                        ' Each amount is formatted, trimmed, padded with spaces and cut to exactly
                        ' 9 characters, so "100.00" becomes "100.00" plus three spaces; longer
                        ' results lose their rightmost characters.
                        Dim operTotal As String = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(vdbl_Totale), 9)) & Space(9), 1, 9)
                        Dim operSegno As String = Mid(SegnoDare, 1, 1)
                        sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(operContro & operTotal & operSegno))
                    End If

                    If vdbl_Ele <> 0 And strDocum = "" Then
                        strDocum = CausaleSPESE
                        operContro = Mid(CausaleSPESE, 1, 7)
                        Dim operTotal As String = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(vdbl_Totale), 9)) & Space(9), 1, 9)
                        Dim operSegno As String = Mid(SegnoDare, 1, 1)
                        sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(operContro & operTotal & operSegno))
                    End If

                    If vdbl_Special <> 0 And strDocum = "" Then

                        strDocum = Speciale
                        operContro = Mid(Speciale, 1, 7)
                        Dim operTotal As String = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(vdbl_Totale), 9)) & Space(9), 1, 9)
                        Dim operSegno As String = Mid(SegnoDare, 1, 1)
                        sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(operContro & operTotal & operSegno))
                    End If

                    operContro = Mid(CausaleIVA, 1, 7)
                    Dim operImport As String = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(vdbl_Imponibile), 9)) & Space(9), 1, 9)
                    Dim operSegnoImport As String = Mid(sgnCns, 1, 1)
                    ' Key1 links header and detail. It is cut to 14 characters inside the
                    ' fixed-width line, but stored whole in its own field.
                    Dim Key1 As String = StringTable.GetString2(233800) & strIdTrx
                    Dim operDescr As String = Mid(Key1, 1, 14)
                    Dim Imponibile As String = StringTable.GetString2(360)
                    Dim campo As String = StringTable.GetString2(135268)
                    ' Each line is a fixed-width concatenation of 7 account characters, 9 amount
                    ' characters, 1 sign character, 14 description characters and a trailing
                    ' filler, and field positions depend on these widths.
                    sx_Replace(campo, 1024, ByteConverter.ToDefaultBytes(operContro & operImport & operSegnoImport & operDescr & Imponibile))


                    campo = StringTable.GetString2(135280)
                    sx_Replace(campo, 1024, ByteConverter.ToDefaultBytes(Key1))

                    ' Header rows 2 to 9 are written with blank account, amount and description,
                    ' so no values from an earlier record can remain in those rows.
                    For Riga As Integer = 2 To 9

                        operContro = Space(7)
                        operImport = Space(9)
                        operSegnoImport = StringTable.GetString2(64)
                        operDescr = Space(14)
                        Imponibile = StringTable.GetString2(360)
                        campo = StringTable.GetString2(134930) & Trim(Str(Riga))
                        sx_Replace(campo, 1024, ByteConverter.ToDefaultBytes(operContro & operImport & operSegnoImport & operDescr & Imponibile))
                    Next

                    ' The tax amount goes on its own line under the debit cause, while the taxable
                    ' amount is on the line written above.
                    operContro = Mid(CausaleDebito, 1, 7)
                    operImport = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(vdbl_Imposta), 9)) & Space(9), 1, 9)
                    operSegnoImport = Mid(SegnoAvere, 1, 1)

                    operDescr = Space(14)
                    Imponibile = StringTable.GetString2(360)
                    sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(operContro & operImport & operSegnoImport & operDescr & Imponibile))

                    ' This numeric field stores the parsed progressive reduced by
                    ' AppState.HeaderRowHeight.
                    sx_PutDouble(StringTable.GetString2(134974), Ws_ProgrDocumPrimannota - AppState.HeaderRowHeight)

                    Dim ProgrDocum As String
                    Dim WS1_progrN As String
                    Dim strDataRegMov As String
                    Dim operSegnoCns As String
                    Dim operRif As String


                    ' The default applies only if neither branch below assigns a progressive.
                    ProgrDocum = StringTable.GetString2(894)

                    strDataRegMov = strDataDoc

                    sx_Select(BatchRunner.Setting144)
                    sx_GoBottom()
                    ' When the detail area is empty, the starting number comes from record 1 of
                    ' another batch table, minus one. For example, a stored 50 becomes "49", and
                    ' the increment below turns it back into 50.
                    If sx_Eof() <> 0 Then
                        BatchRunner.RunUnorderedBatch("", True)
                        sx_Go(1)
                        ProgrDocum = Trim(Int(sx_GetDouble(StringTable.GetString2(233818))) - 1)
                        sx_Close()
                        sx_Select(BatchRunner.Setting144)
                    Else

                        ' Otherwise the progressive of the last detail record is normalized, and
                        ' the increment below continues from it, so "12" gives 13.
                        WS1_progrN = sx_GetString(StringTable.GetString2(135010))
                        ProgrDocum = AmountFormatter.NormalizeText(WS1_progrN)
                    End If

                    ' Str puts a leading space before positive numbers; Trim removes it before
                    ' formatting.
                    ProgrDocum = Str(Val(ProgrDocum) + 1).Trim()

                    Dim cdXX As String

                    ' Characters 4-5 of the document date are stored in their own field; with
                    ' dd?mm?yyyy input these are the month digits.
                    cdXX = Mid(strDataRegMov, 4, 2)

                    ' Reselecting here makes the append land in the detail area whichever branch
                    ' above ran.
                    sx_Select(BatchRunner.Setting144)
                    sx_AppendBlank()
                    sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(ProgrDocum)))
                    sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(Wk_Promemoria))
                    sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(strIdTrx))
                    sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(strDataDocA))
                    sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(strDataDocE))
                    ' The description combines the transaction id, a fixed separator and the
                    ' caller's progressive.
                    sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(strIdTrx & StringTable.GetString2(59918) & strProgressivo))
                    sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(cdXX))

                    operContro = Mid(strDocum, 1, 7)
                    operImport = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(vdbl_Totale), 9)) & Space(9), 1, 9)
                    operSegnoImport = Mid(SegnoDare, 1, 1)

                    sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(operContro & operImport & operSegnoImport))


                    operContro = Mid(CausaleIVA, 1, 7)
                    operImport = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(vdbl_Imponibile), 9)) & Space(9), 1, 9)
                    ' The VAT code is padded or cut to 3 characters inside the line. Below, it is
                    ' also written alone, padded to 6 characters, in a separate field.
                    operSegnoImport = Mid(Trim(strCodIVA) & Space(3), 1, 3)

                    ' A zero tax is written as its trimmed raw text and is not passed through the
                    ' amount formatter; both paths pad to 9 characters.
                    If Val(strImposta) = 0 Then
                        operDescr = Mid(Trim(strImposta) & Space(9), 1, 9)
                    Else
                        operDescr = Mid(Trim(AmountFormatter.FormatCheckAmount(strImposta, 9)) & Space(9), 1, 9)
                    End If
                    Imponibile = StringTable.GetString2(360)
                    operSegnoCns = sgnCns

                    operRif = Mid(Key1, 1, 14)
                    campo = StringTable.GetString2(135268)
                    sx_Replace(campo, 1024, ByteConverter.ToDefaultBytes(operContro & operImport & operSegnoImport & operDescr & Imponibile & operSegnoCns & operRif))

                    campo = StringTable.GetString2(233838)
                    operContro = Mid(Trim(strCodIVA) & Space(6), 1, 6)
                    sx_Replace(campo, 1024, ByteConverter.ToDefaultBytes(operContro))

                    ' As in the header, the detail rows 2 to 9 get the same fixed layout with a
                    ' blank account, amounts, VAT code and reference.
                    For Riga As Integer = 2 To 9

                        operContro = Space(7)
                        operImport = Space(9)
                        operSegnoImport = Space(3)

                        operDescr = Space(9)
                        Imponibile = StringTable.GetString2(360)
                        operSegnoCns = sgnCns

                        operRif = Space(14)
                        campo = StringTable.GetString2(134930) & Trim(Str(Riga))
                        sx_Replace(campo, 1024, ByteConverter.ToDefaultBytes(operContro & operImport & operSegnoImport & operDescr & Imponibile & operSegnoCns & operRif))

                        ' Each row's separate VAT-code field is blanked with 6 spaces, in step
                        ' with the one filled for the first row.
                        campo = StringTable.GetString2(135162) & Trim(Str(Riga))
                        operContro = Space(6)
                        sx_Replace(campo, 1024, ByteConverter.ToDefaultBytes(operContro))


                    Next
                    ' The commit runs only after both records are fully filled, so an exception
                    ' during filling reaches the Catch without this commit.
                    sx_Commit()

                Catch ex As Exception
                    ' The exception text is shown to the user, and False tells the caller that no
                    ' posting was completed.
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Return False
                End Try

                ' Only in read-only mode is the new header key recorded for export, together with
                ' the archive document type.
                If AppState.IsReadOnly Then
                    Dim objEntry As New FileHelper.RecordEntry
                    objEntry.Title = Wk_Promemoria
                    objEntry.Detail = StringTable.GetString2(46)
                    objEntry.Note = AppState.ArchiveDocumentType
                    Contabilizzazioni.Add(objEntry)
                End If

                ' The table is opened again at record 1, which holds the shared counter.
                BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
                sx_Go(1)
                ' The counter is raised only after a successful posting, so the next call gets the
                ' next number.
                Dim progNext As Integer = sx_GetInteger(StringTable.GetString2(134990))

                sx_PutDouble(StringTable.GetString2(134990), progNext + 1)
                ' The current key input is stored with the counter, next to the incremented value.
                sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.KeyInput))


                sx_Close()

                If AppState.IsReadOnly Then
                    ' The export file name is built from the archive key, and the file receives
                    ' the single entry collected above.
                    Dim objArticoli As String = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    FileHelper.ExportRecords(objArticoli, Contabilizzazioni)
                End If

                Return True

            End If

        End If

        Return False
    End Function


End Class
End Namespace
