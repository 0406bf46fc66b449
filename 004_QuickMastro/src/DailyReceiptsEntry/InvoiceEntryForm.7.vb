' Posts the rows of the FlexConti grid as journal registrations through the Apollo table API, in
' batches of at most nine non-zero rows that share the same registration date (column 0) and
' document date (column 1). PostJournal first sorts the grid and asks for confirmation when the
' rows span several registration dates. It then loops: gather a batch, append one record to the
' table whose handle is BatchRunner.LastIndexThird, append a matching record to the table whose
' handle is BatchRunner.Setting144, and commit. Both tables are opened on the first batch and
' their handles and counters carry over to later batches.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Accounting
Imports AmountTools
Imports ApolloFormatting
Imports Data
Imports DataFileTools
Imports Formatting
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace DailyReceiptsEntry
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' result starts at 0 and stays 0 on every early Exit Sub: declined prompt, total over the
        ''' limit, short account code, failed open, exhausted numbering or mode result 3. Only the
        ''' last line sets it to 1.
        ''' </summary>
        Private Sub PostJournal(ByRef result As Integer)

            Dim sArchivio As String = ""
            Dim sIva, sCausale, sSegno, sCampo5, sCampo4, sCampo3, sImporto, sCodice, sDataRegF, sDataDocF As String
            Dim dImposta, dTotImposta As Decimal
            Dim nRighe As Integer
            Dim sDescOp As String
            Dim k As Integer
            Dim listaConti As New List(Of classConti)
            ' Slots 1 to 9 hold one batch. Slot 0 and slots above 9 are never filled from the
            ' grid, although the Part6 loop further down writes to all of them.
            Dim arrRighe(100) As RecordExporter.FixedCharLayoutOne
            Dim arrIva(100) As String
            Dim arrCausale(100) As String
            Dim conto As classConti

            result = 0

            Dim nRigaIniziale As Integer
            Dim sNumReg, sNumMov As String

            With FlexConti

                ' Sorting by column 1 and then manually by columns 0 and 1 groups rows by
                ' registration date and then by document date. The batching loop relies on this,
                ' since it stops at the first change of either value.
                .Sort(FlexConti.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                .Sort_Manuale({0, 1}, System.ComponentModel.ListSortDirection.Ascending, 0)

                Dim sDataPrec As String = ""
                Dim nGruppi As Integer = 1

                ' Counts distinct registration dates among rows with a non-zero amount in column
                ' 5. For example, column 0 values A, A, B on three non-zero rows give nGruppi = 2
                ' and trigger the prompt. The first row seeds sDataPrec even if its amount is
                ' zero.
                For nIdx As Integer = 0 To .RowCount - 1

                    If sDataPrec = "" Then
                        sDataPrec = Trim(.TextMatrix(nIdx, 0))
                    End If

                    If sDataPrec <> "" And sDataPrec <> Trim(.TextMatrix(nIdx, 0)) And Trim(.TextMatrix(nIdx, 5)) <> "" And Val(.TextMatrix(nIdx, 5)) <> 0 Then
                        nGruppi = nGruppi + 1
                        sDataPrec = Trim(.TextMatrix(nIdx, 0))
                    End If
                Next

                ' Answering No leaves result at 0 and writes nothing.
                If nGruppi > 1 Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(505792), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

            End With

            ' Negative handles mean neither table is open yet. The first batch opens each one and
            ' later batches reuse it.
            nRigaIniziale = 0
            BatchRunner.Setting144 = -1
            BatchRunner.LastIndexThird = -1
            sNumReg = ""
            sNumMov = ""

            Do

                result = 0

                ' Clears slots 1 to 9 so a batch with fewer rows than the previous one writes
                ' blank lines instead of leftovers. Empty slots still get the default Part5 and
                ' Part6 values.
                For nRighe = 1 To 9
                    arrRighe(nRighe).Part1 = ""
                    arrRighe(nRighe).Part2 = ""
                    arrRighe(nRighe).Part3 = ""
                    arrIva(nRighe) = ""
                    arrRighe(nRighe).Part4 = ""
                    arrRighe(nRighe).Part5 = StringTable.GetString2(360)
                    arrRighe(nRighe).Part7 = ""
                    If Mid(AccountFlag, 1, 1) = StringTable.GetString2(64) Then
                        arrRighe(nRighe).Part6 = StringTable.GetString2(46)
                    Else
                        arrRighe(nRighe).Part6 = StringTable.GetString2(64)
                    End If
                    arrCausale(nRighe) = ""
                Next

                nRighe = 0
                Dim dTotale As Decimal = 0
                dTotImposta = 0
                Dim sDataDoc As String = ""
                Dim sDataReg As String = ""
                Dim lCont As Integer = 0

                ' Collects up to nine rows starting at nRigaIniziale. With twelve non-zero rows of
                ' identical dates, the first pass takes rows 0 to 8 and leaves lCont at 9. The
                ' second pass takes rows 9 to 11 and ends with lCont equal to RowCount, which ends
                ' the outer loop.
                For lCont = nRigaIniziale To FlexConti.RowCount - 1

                    With FlexConti

                        ' Once the batch has its dates, these checks run on every row, so a
                        ' zero-amount row with different dates also ends the batch. The row that
                        ' ends it is left for the next pass because lCont is not advanced.
                        If sDataReg <> "" And sDataReg <> Trim(.TextMatrix(lCont, 0)) Then
                            Exit For
                        End If

                        If sDataDoc <> "" And sDataDoc <> Trim(.TextMatrix(lCont, 1)) Then
                            Exit For
                        End If

                        ' Rows whose normalised amount evaluates to zero are skipped and do not
                        ' use up any of the nine slots.
                        If Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(lCont, 5))) <> 0 Then

                            If sDataReg = "" Then
                                sDataReg = Trim(.TextMatrix(lCont, 0))
                            End If

                            If sDataDoc = "" Then
                                sDataDoc = Trim(.TextMatrix(lCont, 1))
                            End If

                            nRighe = nRighe + 1

                            arrRighe(nRighe).Part1 = .TextMatrix(lCont, 9)
                            arrRighe(nRighe).Part2 = AmountFormatter.NormalizeDecimalText(.TextMatrix(lCont, 5))
                            arrRighe(nRighe).Part3 = .TextMatrix(lCont, 4)
                            arrIva(nRighe) = .TextMatrix(lCont, 4)

                            ' With a zero VAT code, the tax text in column 6 is kept as typed;
                            ' otherwise it is normalised like the amount.
                            If Val(.TextMatrix(lCont, 4)) = 0 Then
                                arrRighe(nRighe).Part4 = .TextMatrix(lCont, 6)
                            Else
                                arrRighe(nRighe).Part4 = AmountFormatter.NormalizeDecimalText(.TextMatrix(lCont, 6))
                            End If

                            If .TextMatrix(lCont, 7) = StringTable.GetString2(8578) Or .TextMatrix(lCont, 7) = StringTable.GetString2(16796) Then
                                arrRighe(nRighe).Part5 = StringTable.GetString2(106)
                            Else
                                arrRighe(nRighe).Part5 = StringTable.GetString2(360)
                            End If

                            arrRighe(nRighe).Part7 = .TextMatrix(lCont, 8)
                            arrCausale(nRighe) = .TextMatrix(lCont, 8)

                            Dim dImporto As Decimal = CDec(Math.Round(Val(arrRighe(nRighe).Part2), 2))
                            dTotale = Math.Round(dTotale + dImporto, 2)

                            ' Tax joins the batch total and the tax total only when the VAT code
                            ' is non-zero or starts with the GetString2(46) character. Otherwise
                            ' the row adds just its amount.
                            If Val(arrIva(nRighe)) <> 0 Or Mid(Trim(arrIva(nRighe)) & Space(1), 1, 1) = StringTable.GetString2(46) Then
                                dImposta = CDec(Math.Round(Val(arrRighe(nRighe).Part4), 2))
                                dTotale = Math.Round(dTotale + dImposta, 2)
                                dTotImposta = Math.Round(dTotImposta + dImposta, 2)
                            End If

                            ' After each row, the running total of amounts plus tax is checked
                            ' against AppState.Increment. Going over it aborts the whole posting
                            ' after closing all tables, even when earlier batches were already
                            ' written.
                            If dTotale > AppState.Increment Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(505930) & AppState.Increment & StringTable.GetString2(506098), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                ApolloAPI.sx_CloseAll()
                                Exit Sub
                            End If

                            ' On the ninth row, lCont is advanced by hand because Exit For skips
                            ' the loop increment. Without this, the ninth row would be read again
                            ' as the start of the next batch.
                            If nRighe >= 9 Then
                                lCont = lCont + 1
                                Exit For
                            End If

                        End If

                    End With
                Next

                ' No non-zero row is left from nRigaIniziale onward, so there is nothing more to
                ' post.
                If nRighe = 0 Then
                    Exit Do
                End If

                nRigaIniziale = lCont
                Dim sDataRif As String = sDataReg

                ' Sets the sign in all 101 slots by comparing the whole AccountFlag, replacing the
                ' value set in the reset loop. This is the value the detail lines receive.
                For k = 0 To UBound(arrRighe)
                    If AccountFlag = StringTable.GetString2(64) Then
                        arrRighe(k).Part6 = StringTable.GetString2(46)
                    Else
                        arrRighe(k).Part6 = StringTable.GetString2(64)
                    End If
                Next

                ' The account code needs at least 7 non-blank characters because it fills the
                ' fixed 7-character code field of the header line.
                If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(506220), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                sDataRif = sDataReg
                ' Takes characters 1-2, 4-5 and 7-10 and drops the separators at positions 3 and
                ' 6, so a ten-character day/month/year text becomes eight digits.
                sDataDocF = Mid(sDataDoc, 1, 2) & Mid(sDataDoc, 4, 2) & Mid(sDataDoc, 7, 4)
                sDataRegF = Mid(sDataRif, 1, 2) & Mid(sDataRif, 4, 2) & Mid(sDataRif, 7, 4)

                result = 0

                Dim sConto As String = mskConto.Text
                sDescOp = mskDeskOp.Text

                ' An archive number is drawn only when ArchivePath names an existing file;
                ' otherwise that field is written blank.
                If File.Exists(ArchivePath) AndAlso Trim(ArchivePath) <> "" Then
                    sArchivio = AppHelpers.NextProgressiveNumber()
                End If

                AppState.LastRunStamp = sDataReg

                ' Opened once. On failure the form hides and closes itself with result 0. After
                ' the open, BatchRunner.LastIndexThird is selected, so the open is relied on to
                ' leave the handle there, and the last record's number seeds sNumReg.
                If BatchRunner.LastIndexThird < 0 Then
                    If Not BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
                        ApolloAPI.sx_CloseAll()
                        Me.Visible = False
                        CloseRequested = True
                        Close()
                        Exit Sub
                    End If
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ApolloAPI.sx_GoBottom()
                    sNumReg = AmountFormatter.NormalizeTextSafe(ApolloAPI.sx_GetString(StringTable.GetString2(134854)))
                End If

                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ' Each batch uses the next registration number. When IncrementWithLimits returns
                ' the GetString2(30804) value, the form closes without posting this batch.
                sNumReg = AmountFormatter.IncrementWithLimits(sNumReg)

                If sNumReg = StringTable.GetString2(30804) Then
                    ApolloAPI.sx_CloseAll()
                    Me.Visible = False
                    CloseRequested = True
                    Close()
                    Exit Sub
                End If

                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ' Appends the registration record and fills its header fields before the
                ' fixed-width account lines.
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumReg)))
                ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocF))
                ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegF))
                ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDescOp))
                ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(DocumentType))
                ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360) & Space(2)))
                ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(sArchivio))

                ' The header line is 17 characters: code 7, batch total 9, AccountFlag sign 1.
                ' Padding and then Mid both pads short values and cuts long ones.
                sCodice = Mid(sConto & Space(7), 1, 7)
                sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dTotale, 9)) & Space(9), 1, 9)
                sCampo3 = Mid(AccountFlag & Space(1), 1, 1)
                ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sCodice & sImporto & sCampo3))

                conto = New classConti
                With conto
                    .sCodice = sCodice
                    .sDareAvere = sCampo3
                    .dImporto = dTotale
                    If .sCodice.Trim() <> "" Then
                        listaConti.Add(conto)
                    End If
                End With

                ' Each of the nine detail lines is 32 characters: code 7, amount 9, sign 1, cause
                ' 14, flag 1. Its field name is the GetString2(113250) prefix plus the slot
                ' number. Only entries with a non-blank code are added to listaConti.
                For k = 1 To 9
                    sCodice = Mid(arrRighe(k).Part1 & Space(7), 1, 7)
                    sImporto = Mid(Trim(AmountFormatter.FormatAmountText(arrRighe(k).Part2, 9)) & Space(9), 1, 9)
                    sCampo3 = Mid(arrRighe(k).Part6 & Space(1), 1, 1)
                    sCampo4 = Mid(arrRighe(k).Part7 & Space(14), 1, 14)
                    sCampo5 = Mid(arrRighe(k).Part5 & Space(1), 1, 1)
                    ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(k)), 1024, ByteConverter.ToDefaultBytes(sCodice & sImporto & sCampo3 & sCampo4 & sCampo5))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(k)), 1024, ByteConverter.ToDefaultBytes(arrCausale(k)))

                    conto = New classConti
                    With conto
                        .sCodice = sCodice
                        .sDareAvere = sCampo3
                        .dImporto = CDec(Val(arrRighe(k).Part2))
                        If .sCodice.Trim() <> "" Then
                            listaConti.Add(conto)
                        End If
                    End With
                Next

                ' The tax line carries VatCode, the batch tax total, CategoryCode and the first 14
                ' characters of the operation description.
                sCodice = Mid(VatCode & Space(7), 1, 7)
                sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dTotImposta, 9)) & Space(9), 1, 9)
                sCampo3 = Mid(CategoryCode & Space(1), 1, 1)
                sCampo4 = Mid(sDescOp & Space(14), 1, 14)
                sCampo5 = StringTable.GetString2(360)
                ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(sCodice & sImporto & sCampo3 & sCampo4 & sCampo5))
                ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), RegisterNumber)

                conto = New classConti
                With conto
                    .sCodice = sCodice
                    .sDareAvere = sCampo3
                    .dImporto = dTotImposta
                    If .sCodice.Trim() <> "" Then
                        listaConti.Add(conto)
                    End If
                End With

                ' The movement table is prepared only on the first batch; after that, sNumMov
                ' carries over between batches.
                If BatchRunner.Setting144 < 0 Then

                    ' When the batch run succeeds and CurrentRow is 16, the movement counter is
                    ' seeded from an integer field minus one, so the increment below gives back
                    ' that field's value.
                    If BatchRunner.RunUnorderedBatch("", True) Then
                        Select Case CurrentRow
                            Case 16
                                sNumMov = Trim(CStr(ApolloAPI.sx_GetInteger(StringTable.GetString2(233818)) - 1))
                        End Select
                        ApolloAPI.sx_Close()
                    End If

                    Dim nEsito As Integer = 0
                    ModeRouter.ApplyMode(CurrentRow, nEsito, StringTable.GetString2(70))

                    ' An nEsito of 3 from ApplyMode aborts the posting after closing all tables.
                    If nEsito = 3 Then
                        ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If

                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_GoBottom()

                    ' When sx_Eof reports 0 at the bottom record, the last movement number there
                    ' replaces any value seeded above.
                    If ApolloAPI.sx_Eof() = 0 Then
                        sNumMov = AmountFormatter.NormalizeText(ApolloAPI.sx_GetString(StringTable.GetString2(135010)))
                    End If

                End If

                ' Val of an empty string is 0, so with no seed the first movement number is 1.
                ' Each batch then adds one.
                sNumMov = CStr(Val(sNumMov) + 1)

                ' The month is characters 4-5 of the registration date, matching the
                ' day/month/year layout used for the compact dates.
                Dim sMese As String = Mid(sDataRif, 4, 2)
                sDataDocF = Mid(sDataDoc, 1, 2) & Mid(sDataDoc, 4, 2) & Mid(sDataDoc, 7, 4)
                sDataRegF = Mid(sDataRif, 1, 2) & Mid(sDataRif, 4, 2) & Mid(sDataRif, 7, 4)

                ' The movement record repeats the registration number of the same batch, which
                ' links the two appended records.
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sNumMov)))
                ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumReg)))
                ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(""))
                ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocF))
                ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegF))
                ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDescOp))
                ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMese))

                sCodice = Mid(sConto & Space(7), 1, 7)
                sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dTotale, 9)) & Space(9), 1, 9)
                sCampo3 = Mid(AccountFlag & Space(1), 1, 1)
                ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sCodice & sImporto & sCampo3))

                ' Detail lines here are 44 characters: code 7, amount 9, VAT code 3, tax 9, flag
                ' 1, sign 1, cause 14. Each slot's VAT code is also written to its own 6-character
                ' field.
                For k = 1 To 9
                    sCodice = Mid(arrRighe(k).Part1 & Space(7), 1, 7)
                    sImporto = Mid(Trim(AmountFormatter.FormatAmountText(arrRighe(k).Part2, 9)) & Space(9), 1, 9)
                    sCampo3 = Mid(Trim(arrRighe(k).Part3) & Space(3), 1, 3)

                    ' The raw tax text is written only when both the VAT code and the tax evaluate
                    ' to zero, so an empty slot stays blank instead of showing a formatted zero.
                    If Val(arrIva(k)) = 0 And Val(arrRighe(k).Part4) = 0 Then
                        sCampo4 = Mid(Trim(arrRighe(k).Part4) & Space(9), 1, 9)
                    Else
                        sCampo4 = Mid(Trim(AmountFormatter.FormatAmountText(arrRighe(k).Part4, 9)) & Space(9), 1, 9)
                    End If

                    sCampo5 = Mid(arrRighe(k).Part5 & Space(1), 1, 1)
                    sSegno = Mid(arrRighe(k).Part6 & Space(1), 1, 1)
                    sCausale = Mid(arrRighe(k).Part7 & Space(14), 1, 14)
                    ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(k)), 1024, ByteConverter.ToDefaultBytes(sCodice & sImporto & sCampo3 & sCampo4 & sCampo5 & sSegno & sCausale))

                    sIva = Mid(Trim(arrIva(k)) & Space(6), 1, 6)
                    ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(k)), 1024, ByteConverter.ToDefaultBytes(sIva))
                Next

                ' The commit is issued with the movement table selected, after both records of the
                ' batch are filled.
                ApolloAPI.sx_Commit()

                ' The batch scan reached the end of the grid, so no rows remain.
                If nRigaIniziale >= FlexConti.RowCount Then
                    Exit Do
                End If

            Loop

            ' Each handle is closed on its own only when it is positive; CloseAll then releases
            ' whatever is still open.
            If BatchRunner.LastIndexThird > 0 Then
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Close()
            End If

            If BatchRunner.Setting144 > 0 Then
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_Close()
            End If

            ApolloAPI.sx_CloseAll()

            ' In read-only mode, one export entry is written under a name stamped from
            ' AppState.ArchiveKey. Its title is the registration number of the last batch posted.
            If AppState.IsReadOnly Then
                Dim idArchivio As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                Dim documenti As New List(Of FileHelper.RecordEntry)
                Dim documento As New FileHelper.RecordEntry
                documento.Title = sNumReg
                documento.Detail = StringTable.GetString2(46)
                documento.Note = AppState.ArchiveDocumentType
                documenti.Add(documento)
                FileHelper.ExportRecords(CStr(idArchivio), documenti)
            End If

            ' Reached only when every batch was posted and all tables were closed.
            result = 1

        End Sub

    End Class
End Namespace
