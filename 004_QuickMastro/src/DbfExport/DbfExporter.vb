' Builds summary rows from a client data file. The source file is first copied to a working copy.
' Qualifying records of a reference file are each read as nine fixed-layout slots and appended as
' rows to the BatchRunner.LastIndexThird area under a newly found free key, and an optional
' closing row with two balancing slots may follow. A row counter and timestamp are then updated,
' an optional record list is exported, UpdateLinkedTotals sums selected slot amounts into the
' header table, a balance sheet is built, and the two file paths go to FileReplacer.ReplaceFile.
' Every sx_ call acts on the work area selected last, which is why steps keep reselecting an area
' before reading or skipping.
Imports System.IO
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState
Imports DataFileTools
Imports ApolloFormatting
Imports ProgressDialogs
Imports FileUtilities
Imports ProcessRunner
Imports Riga.FileTransfer

Namespace DbfExport
    Module DbfExporter
        ''' <summary>
        ''' Returns -1 when the source file is missing or no free key can be found, otherwise the
        ''' number of rows appended (body rows plus the closing row when it is written). DocP and
        ''' DataDocP are overwritten from record 1 of the header table. DataInizioP and DataFineP
        ''' are expected to carry separators at positions 3 and 6. ClientePOrig picks the source
        ''' file name and is the suffix of the reference file name. A non-empty FiltroCliP or
        ''' FiltroArtP replaces the amount of any slot whose code starts with it.
        ''' </summary>
        Public Function CreateSummaryDocument(ByRef DataInizioP As String, ByRef DataFineP As String, ByRef ProtoP As String, ByRef DocP As String, ByRef DataDocP As String, ByRef NumDocP As String, ByRef ClientePOrig As String, Optional ByVal FiltroCliP As String = "", Optional ByVal FiltroArtP As String = "") As Integer
            Dim w_Data As String
            Dim w_Riga As Integer
            Dim w_NumeroIva As String
            Dim w_DataReg As String
            Dim w_SiglaIva As String
            Dim w_descrizione As String
            Dim w_NewLabel3 As String
            Dim w_DataReg8 As String
            Dim w_Data8 As String
            Dim w_NextParent As String
            Dim w_ParentKey As String
            Dim w_Codice As String
            Dim w_CodartLookup As String
            Dim wm As Integer
            Dim w_RowArtico As Integer
            Dim wb As Integer
            Dim w_CodCliForRiga As String
            Dim w_CodCliFor As String
            Dim w_RiferimentoDoc As String
            Dim w_idx_bolla As Integer
            Dim w_ClienteDest As String
            Dim w_PrimoCodice As String
            Dim w_RowTot As Integer
            Dim w_indexr3 As Integer
            Dim w_indexr2 As Integer
            Dim w_indexr As Integer
            Dim w_index As Integer
            Dim file0 As String
            Dim w_dbc As String
            Dim w_dbf As String
            Dim w_Sigla As String
            ' w_Totale and w_Sigla take the amount and flag of the last slot, in any record
            ' processed, whose code equals w_CodiceConv. They are overwritten, not summed, and
            ' feed only the closing row.
            Dim w_Totale As Decimal = 0

            ' Record 1 holds the header values. Records 2 and 3 are read only for the same field
            ' as w_CodiceConv, giving the two alternative codes used by the closing row. The table
            ' is closed before the other files are touched.
            BatchRunner.OpenReportAmountColumnTable("", True)

            Apollo.ApolloAPI.sx_Go(1)

            Dim w_ListinoAcq, w_ListinoVo, w_CodiceConv, w_DataFine, w_SiglaFatt, w_Proto, w_Documento, w_ClientePOrig, w_NumeroDoc As String
            Dim w_DataDoc As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264380))
            w_NumeroDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264340))
            w_ClientePOrig = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264300))
            w_Documento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264422))
            DocP = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(374988))
            DataDocP = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375008))
            w_Proto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375028))
            w_SiglaFatt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375048))
            w_DataFine = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375068))
            w_CodiceConv = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264138))

            Apollo.ApolloAPI.sx_Go(2)
            w_ListinoVo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264138))
            Apollo.ApolloAPI.sx_Go(3)
            w_ListinoAcq = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264138))

            Apollo.ApolloAPI.sx_Close()

            w_Totale = 0
            w_Sigla = ""
            ' Val reads the leading number, so "1", "01" or "1A" all select AppState.ClientNote as
            ' the name part instead of ClientePOrig itself.
            If Val(ClientePOrig) = 1 Then
                w_dbf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & AppState.ClientNote & StringTable.GetString2(90252)
            Else
                w_dbf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & ClientePOrig & StringTable.GetString2(90252)
            End If

            ' The working-copy name is always built with ButtonCalculateText and ClientNote, so it
            ' does not depend on ClientePOrig.
            w_dbc = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCalculateText & AppState.ClientNote & StringTable.GetString2(90252)

            ' Returning here happens before the copy and before the progress form exists, so only
            ' the open areas need closing.
            If Not File.Exists(w_dbf) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265176) & Trim(w_dbf) & StringTable.GetString2(1132260), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                CreateSummaryDocument = -1
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Function
            End If

            ' The copy made here is the file whose path is handed back to FileReplacer at the end.
            ' Each -1 return below happens after this copy and skips that final call.
            FileTransferModule.CopyRecordFile(w_dbf, w_dbc)

            file0 = AppState.IndexFileName & StringTable.GetString2(177568)
            ' Dir returns an empty string when nothing matches, so Kill runs only when the file
            ' exists.
            If Dir(file0, FileAttribute.Normal) <> "" Then Kill(file0)
            w_index = 0

            BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)

            Dim w_iname As String = AppState.ButtonCalculateText & AppState.ArchiveKey
            ' A zero result from any of the three tag calls only shows a message; processing
            ' continues, and the order is then set to the first tag.
            w_indexr = Apollo.ApolloAPI.sx_IndexTag(w_iname, StringTable.GetString2(30350), StringTable.GetString2(127532), 0, 0, "")
            w_indexr2 = Apollo.ApolloAPI.sx_IndexTag(w_iname, StringTable.GetString2(30080), StringTable.GetString2(44606), 0, 0, "")
            w_indexr3 = Apollo.ApolloAPI.sx_IndexTag(w_iname, StringTable.GetString2(46454), StringTable.GetString2(1132294), 0, 0, "")

            If w_indexr = 0 Or w_indexr2 = 0 Or w_indexr3 = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & AppState.ReportExtraColumnF, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            End If

            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            Dim w_info As New ProgressForm
            w_info.labelfondo.Text = StringTable.GetString2(1132344)
            w_info.ProgressBar.Value = 12
            ' Str keeps a leading space for non-negative numbers, and Int truncates. With a
            ' Maximum of 100, a value of 12 shows " 12" before the suffix text; with a Maximum of
            ' 150, the value 16 shows " 10".
            w_info.labelfondo.Text = Str(Int(w_info.ProgressBar.Value / w_info.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            w_info.Show()
            w_info.Refresh()

            w_RowTot = 0
            ' w_PrimoCodice starts at a sentinel and is replaced by the first free key when the
            ' first body row is written. It is never reset inside the loop, so every body row
            ' appended in one call carries that same key.
            w_PrimoCodice = StringTable.GetString2(894)
            w_ClienteDest = StringTable.GetString2(265920)

            w_info.ProgressBar.Value = 16
            w_info.labelfondo.Text = Str(Int(w_info.ProgressBar.Value / w_info.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            w_info.Show()
            w_info.Refresh()

            ' Arrays have upper bound 9, but only indexes 1 to 9 are used. Slot wb maps to field
            ' suffix wb-1, so suffixes run 0 to 8.
            Dim x_Tmp(9) As String
            Dim x_Articolo(9) As String
            Dim x_AliIvaDes(9) As String
            Dim x_AliIva(9) As Decimal
            Dim x_AliIvaCod(9) As String

            Apollo.ApolloAPI.sx_CloseAll()

            w_idx_bolla = 0

            w_RiferimentoDoc = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & ClientePOrig & StringTable.GetString2(90252)
            ' The loop repeats until TryOpenUniqueFile returns a nonzero area, showing a message
            ' after each failure. It has no other exit, so processing waits until the file can be
            ' opened.
            Do While True
                BatchRunner.Setting139 = CShort(BatchRunner.TryOpenUniqueFile(w_RiferimentoDoc, "", StringTable.GetString2(396)))
                If BatchRunner.Setting139 <> 0 Then
                    Exit Do
                End If
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & w_RiferimentoDoc, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Loop

            Apollo.ApolloAPI.sx_CloseIndexes()

            Dim w_ListaDdt As New List(Of FileHelper.RecordEntry)

            ' LastIndexThird and SecondCursor2 are selected further down without being opened in
            ' this method, so they rely on the areas these BatchRunner calls leave open.
            BatchRunner.OpenBatchTable(StringTable.GetString2(70), True)
            BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)

            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
            Apollo.ApolloAPI.sx_GoTop()

            ' The reference area is positioned on the first record whose code, right-padded to six
            ' characters, begins with the six-character marker. Padding keeps Mid from returning
            ' fewer than six characters for short codes. If no record matches, EOF is reached and
            ' no body rows are written.
            Do While Not Apollo.ApolloAPI.sx_Eof()
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
                w_CodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900)).Trim
                If Mid(w_CodCliFor & Space(6), 1, 6) = StringTable.GetString2(282256) Then
                    Exit Do
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
            ' Each pass of the outer loop appends one body row. The inner loop scans forward until
            ' it finds a record that qualifies or reaches EOF.
            If Not Apollo.ApolloAPI.sx_Eof() Then
                Dim w_Fine As Boolean = False
                Do While True
                    Do While True
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            w_Fine = True
                            Exit Do
                        End If
                        w_CodCliForRiga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900)).Trim
                        ' Records whose code lacks the marker are skipped one by one, so matching
                        ' records need not be contiguous.
                        If Mid(w_CodCliForRiga & Space(6), 1, 6) <> StringTable.GetString2(282256) Then
                            Apollo.ApolloAPI.sx_Skip(1)
                        Else
                            For wb = 1 To 9
                                x_Tmp(wb) = Space(30)
                                x_Articolo(wb) = Space(7)
                                x_AliIvaDes(wb) = StringTable.GetString2(64)
                                x_AliIva(wb) = 0
                                x_AliIvaCod(wb) = StringTable.GetString2(360)
                            Next wb

                            w_RowArtico = 0
                            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)

                            For wb = 1 To 9
                                wm = wb - 1

                                ' Each slot is read from the field whose name is a common prefix
                                ' followed by 0 to 8. Characters 1-7 are the code, 8-16 the
                                ' encoded amount, 17 a flag and 32 a one-character code.
                                ' Characters 18-31 are not read; they are later written from
                                ' x_Tmp.
                                w_CodartLookup = StringTable.GetString2(134930) & Trim(Str(wm))
                                w_Codice = Apollo.ApolloAPI.sx_GetString(w_CodartLookup)

                                x_Articolo(wb) = Mid(w_Codice, 1, 7)
                                ' Val yields 0 when the decoded text has no leading number, so an
                                ' unreadable amount counts as 0.
                                x_AliIva(wb) = Val(AmountFormatter.DecodeAmountText(Mid(w_Codice, 8, 9)))
                                x_AliIvaDes(wb) = Mid(w_Codice, 17, 1)

                                ' The flag is inverted. GetString2(46) becomes GetString2(64), and
                                ' any other value, blank included, becomes GetString2(46). The
                                ' inverted value is what the body row receives.
                                If x_AliIvaDes(wb) = StringTable.GetString2(46) Then
                                    x_AliIvaDes(wb) = StringTable.GetString2(64)
                                Else
                                    x_AliIvaDes(wb) = StringTable.GetString2(46)
                                End If

                                x_Tmp(wb) = StringTable.GetString2(1132370)

                                x_AliIvaCod(wb) = Mid(w_Codice, 32, 1)
                            Next wb

                            w_RowArtico = 0

                            For wb = 1 To 9
                                If x_Articolo(wb) = w_CodiceConv Then
                                    w_Totale = x_AliIva(wb)
                                    w_Sigla = x_AliIvaDes(wb)
                                End If

                                ' A record is marked (w_RowArtico = 1) when any slot code starts
                                ' with one of two marker characters or equals w_DataDoc. A marked
                                ' record is skipped; only an unmarked record leaves the inner loop
                                ' and is written.
                                If Mid(x_Articolo(wb), 1, 1) = StringTable.GetString2(44972) Or Mid(x_Articolo(wb), 1, 1) = StringTable.GetString2(46092) Then
                                    w_RowArtico = 1
                                End If

                                If x_Articolo(wb) = w_DataDoc Then
                                    w_RowArtico = 1
                                End If

                                ' This substitution runs after the w_DataDoc check in the same
                                ' pass, so a code equal to w_ClientePOrig is written out as
                                ' w_Documento.
                                If x_Articolo(wb) = w_ClientePOrig Then
                                    x_Articolo(wb) = w_Documento
                                End If
                            Next wb

                            If w_RowArtico <> 1 Then
                                Exit Do
                            End If

                            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
                            Apollo.ApolloAPI.sx_Skip(1)
                        End If
                    Loop
                    ' w_Fine is set only when EOF is reached while looking for a qualifying
                    ' record, which ends processing without another row.
                    If w_Fine Then
                        Exit Do
                    End If

                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ' Free-key search. The key of the current record is incremented and sought,
                    ' repeating until a seek fails or EOF. For example, with keys 5 and 6 present
                    ' and the area on 5, it tries 6 (found, now current), then 7 (not found), and
                    ' keeps 7. If the increment returns the limit sentinel, the form is closed and
                    ' -1 returned.
                    If w_PrimoCodice = StringTable.GetString2(894) Then
                        Do While True
                            w_ParentKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            w_NextParent = AmountFormatter.IncrementWithLimits(AmountFormatter.NormalizeTextSafe(w_ParentKey))
                            If w_NextParent = StringTable.GetString2(30804) Then
                                w_info.Close()
                                CreateSummaryDocument = -1
                                Apollo.ApolloAPI.sx_CloseAll()
                                Exit Function
                            End If
                            w_ParentKey = AmountFormatter.FormatNumberText(w_NextParent)
                            If Apollo.ApolloAPI.sx_Seek(w_ParentKey) = 0 Then
                                Exit Do
                            End If

                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If
                        Loop

                        w_PrimoCodice = w_NextParent
                    End If

                    w_RowTot = w_RowTot + 1

                    Apollo.ApolloAPI.sx_AppendBlank()

                    ' The separators at positions 3 and 6 are dropped, so "AB/CD/EFGH" becomes
                    ' "ABCDEFGH"; shorter input gives a shorter result.
                    w_Data8 = Mid(DataFineP, 1, 2) & Mid(DataFineP, 4, 2) & Mid(DataFineP, 7, 4)
                    w_DataReg8 = Mid(DataInizioP, 1, 2) & Mid(DataInizioP, 4, 2) & Mid(DataInizioP, 7, 4)

                    w_NewLabel3 = StringTable.GetString2(1132412)

                    ' The header fields of the new row are the shared key, end date, start date, a
                    ' fixed label and the destination code, plus a numeric field set to 0.
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(w_PrimoCodice)))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(w_Data8))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(w_DataReg8))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(w_NewLabel3))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(w_ClienteDest))
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)

                    For wb = 1 To 9
                        wm = wb - 1

                        w_Codice = Mid(x_Articolo(wb), 1, 7)

                        ' The amount is trimmed and padded or cut to exactly nine characters to
                        ' keep the slot layout fixed. If the formatter returned " 12.50", Trim
                        ' gives "12.50" and padding adds four spaces.
                        w_descrizione = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(x_AliIva(wb), 9)) & Space(9), 1, 9)
                        ' A non-empty filter that is a case-sensitive prefix of the slot code
                        ' replaces the amount with a fixed formatted value. When both filters
                        ' match, the result is the same.
                        If FiltroCliP <> "" Then
                            If x_Articolo(wb).StartsWith(FiltroCliP) Then
                                w_descrizione = Mid(Trim(AmountFormatter.FormatPaddedValue(StringTable.GetString2(1580), 9)) & Space(9), 1, 9)
                            End If
                        End If
                        If FiltroArtP <> "" Then
                            If x_Articolo(wb).StartsWith(FiltroArtP) Then
                                w_descrizione = Mid(Trim(AmountFormatter.FormatPaddedValue(StringTable.GetString2(1580), 9)) & Space(9), 1, 9)
                            End If
                        End If

                        w_SiglaIva = Mid(x_AliIvaDes(wb), 1, 1)
                        ' x_Tmp holds one constant for every slot, and its first 14 characters
                        ' fill positions 18-31. The written slot is 7+9+1+14+1 = 32 characters,
                        ' matching the positions read above, when the code and constant are long
                        ' enough.
                        w_DataReg = Mid(x_Tmp(wb), 1, 14)
                        w_NumeroIva = Mid(x_AliIvaCod(wb), 1, 1)

                        w_CodartLookup = StringTable.GetString2(134930) & Trim(Str(wm))
                        Apollo.ApolloAPI.sx_Replace(w_CodartLookup, 1024, ByteConverter.ToDefaultBytes(w_Codice & w_descrizione & w_SiglaIva & w_DataReg & w_NumeroIva))
                    Next wb

                    ' In read-only mode each appended row is also listed, titled with its key, for
                    ' the single export done after the tables are closed.
                    If AppState.IsReadOnly Then
                        Dim w_Ddt1 As New FileHelper.RecordEntry
                        w_Ddt1.Title = w_PrimoCodice
                        w_Ddt1.Detail = StringTable.GetString2(46)
                        w_Ddt1.Note = AppState.ArchiveDocumentType
                        w_ListaDdt.Add(w_Ddt1)
                    End If

                    ' Skipping past the record just written keeps the inner loop from reading it
                    ' again.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
            End If

            ' The closing row is written only for these four CacheMinutes values.
            If AppState.CacheMinutes = 4 Or AppState.CacheMinutes = 5 Or AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 8 Then
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

                ' If the body rows' key exists in the area, or no key was assigned yet, a new free
                ' key is searched for as above. If the seek fails, the closing row reuses
                ' w_PrimoCodice.
                If Apollo.ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(w_PrimoCodice)) Or w_PrimoCodice = StringTable.GetString2(894) Then
                    Do While True
                        w_ParentKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                        w_NextParent = AmountFormatter.IncrementWithLimits(AmountFormatter.NormalizeTextSafe(w_ParentKey))
                        If w_NextParent = StringTable.GetString2(30804) Then
                            w_info.Close()
                            CreateSummaryDocument = -1
                            Apollo.ApolloAPI.sx_CloseAll()
                            Exit Function
                        End If
                        w_ParentKey = AmountFormatter.FormatNumberText(w_NextParent)
                        If Apollo.ApolloAPI.sx_Seek(w_ParentKey) = 0 Then
                            Exit Do
                        End If

                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                    Loop
                    w_PrimoCodice = w_NextParent
                End If

                w_RowTot = w_RowTot + 1

                Apollo.ApolloAPI.sx_AppendBlank()
                w_Data8 = Mid(DataFineP, 1, 2) & Mid(DataFineP, 4, 2) & Mid(DataFineP, 7, 4)
                w_DataReg8 = Mid(DataInizioP, 1, 2) & Mid(DataInizioP, 4, 2) & Mid(DataInizioP, 7, 4)
                w_NewLabel3 = StringTable.GetString2(1132456)

                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(w_PrimoCodice)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(w_Data8))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(w_DataReg8))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(w_NewLabel3))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(w_ClienteDest))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)

                ' Slot one pairs w_CodiceConv with w_Totale and the opposite of w_Sigla. Slot two
                ' carries the same amount with w_Sigla itself, so the two slots carry opposite
                ' flags. If w_Sigla equals GetString2(64), slot one gets GetString2(46) and slot
                ' two uses w_ListinoAcq; otherwise slot two uses w_ListinoVo.
                w_Codice = Mid(w_CodiceConv, 1, 7)
                w_descrizione = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(w_Totale, 9)) & Space(9), 1, 9)

                If w_Sigla = StringTable.GetString2(64) Then
                    w_SiglaIva = StringTable.GetString2(46)
                Else
                    w_SiglaIva = StringTable.GetString2(64)
                End If

                w_DataReg = Space(14)
                w_NumeroIva = StringTable.GetString2(360)

                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(w_Codice & w_descrizione & w_SiglaIva & w_DataReg & w_NumeroIva))

                If w_Sigla = StringTable.GetString2(64) Then
                    w_Codice = Mid(w_ListinoAcq, 1, 7)
                Else
                    w_Codice = Mid(w_ListinoVo, 1, 7)
                End If

                w_descrizione = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(w_Totale, 9)) & Space(9), 1, 9)
                w_SiglaIva = w_Sigla
                w_DataReg = Space(14)
                w_NumeroIva = StringTable.GetString2(360)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135268), 1024, ByteConverter.ToDefaultBytes(w_Codice & w_descrizione & w_SiglaIva & w_DataReg & w_NumeroIva))

                Apollo.ApolloAPI.sx_Commit()
                If AppState.IsReadOnly Then
                    Dim w_Ddt2 As New FileHelper.RecordEntry
                    w_Ddt2.Title = w_PrimoCodice
                    w_Ddt2.Detail = StringTable.GetString2(46)
                    w_Ddt2.Note = AppState.ArchiveDocumentType
                    w_ListaDdt.Add(w_Ddt2)
                End If
            End If

            ' Record 1 of this area keeps a running total. A stored 40 with three rows appended
            ' becomes 43, and the current date-time text is written beside it. CInt rounds any
            ' fractional stored value.
            Apollo.ApolloAPI.sx_Select(BatchRunner.SecondCursor2)
            Apollo.ApolloAPI.sx_Go(1)
            w_Riga = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134990)))
            w_Riga = w_Riga + w_RowTot
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134990), w_Riga)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
            Apollo.ApolloAPI.sx_Commit()

            ' These two areas are closed before the export and before UpdateLinkedTotals opens its
            ' own tables. Setting139 stays open because UpdateLinkedTotals reads it.
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.SecondCursor2)
            Apollo.ApolloAPI.sx_Close()

            If AppState.IsReadOnly Then
                Dim oConnection As Object
                oConnection = FileHelper.BuildStampedName(AppState.ArchiveKey)
                FileHelper.ExportRecords(oConnection, w_ListaDdt)
            End If
            ' Must run while the reference area Setting139 is still open; it is closed right
            ' after.
            UpdateLinkedTotals()

            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
            Apollo.ApolloAPI.sx_Close()

            w_info.ProgressBar.Value = 20
            w_info.labelfondo.Text = Str(Int(w_info.ProgressBar.Value / w_info.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            w_info.Show()
            w_info.Refresh()

            w_index = 0
            w_Data = AppState.CurrencySymbol
            BalanceReports5.BuildBalanceSheet(w_index, w_Data, StringTable.GetString2(58), False, False, False, False)

            ' The roles are swapped relative to the earlier copy: the working-copy name comes
            ' first and the source name second. The source name here always uses ClientNote, even
            ' when ClientePOrig chose a different name at the start.
            w_dbf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCalculateText & AppState.ClientNote & StringTable.GetString2(90252)
            w_dbc = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & AppState.ClientNote & StringTable.GetString2(90252)

            FileReplacer.ReplaceFile(w_dbf, w_dbc, StringTable.GetString2(70))

            w_info.Close()

            ' Rows appended this call; 0 when no record qualified and no closing row was written.
            CreateSummaryDocument = w_RowTot
            Apollo.ApolloAPI.sx_CloseAll()

        End Function

        ''' <summary>
        ''' Sums the amounts of selected slots from the reference area Setting139, which must
        ''' already be open and is left open, and stores the total in record 1 of the header table.
        ''' Records are filtered and slots parsed as in CreateSummaryDocument, but the record code
        ''' must match the marker exactly after Trim instead of by a six-character prefix.
        ''' </summary>
        Private Sub UpdateLinkedTotals()
            Dim w_plgdoc As String
            Dim w_Articolo As String
            Dim w_Codice As String
            Dim wm As Integer
            Dim w_c As Integer
            Dim wb As Integer
            Dim w_CodCliFor As String
            Dim w_app As String
            Dim w_resocep As Decimal
            Dim w_DataFine, w_SiglaFatt, w_ProtocolloFatt, w_DataDocFatt, w_NumeroFatt, w_Documento, w_ClientePOrig, w_NumeroDoc, w_DataDoc As String
            Dim x_Tmp(9) As String
            Dim x_Articolo(9) As String
            Dim x_AliIvaDes(9) As String
            Dim x_AliIva(9) As Decimal
            Dim x_AliIvaCod(9) As String

            ' The header values are read as in CreateSummaryDocument; w_DataDoc, w_ClientePOrig
            ' and w_Documento drive record skipping and code substitution below.
            BatchRunner.OpenReportAmountColumnTable("", True)
            Apollo.ApolloAPI.sx_Go(1)
            w_DataDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264380))
            w_NumeroDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264340))
            w_ClientePOrig = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264300))
            w_Documento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264422))
            w_NumeroFatt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(374988))
            w_DataDocFatt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375008))
            w_ProtocolloFatt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375028))
            w_SiglaFatt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375048))
            w_DataFine = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375068))
            Apollo.ApolloAPI.sx_Close()

            ' Starts at 0, so 0 is stored when no record qualifies.
            w_resocep = 0
            ' The tertiary table is opened before the scan because slot codes are sought in it; it
            ' is closed after the scan.
            BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
            Apollo.ApolloAPI.sx_GoTop()
            Do While Not Apollo.ApolloAPI.sx_Eof()
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
                w_app = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900)).Trim
                ' Positions on the first record whose trimmed code equals the marker exactly;
                ' without one, EOF is reached and the total stays 0.
                If w_app = StringTable.GetString2(515286) Then
                    Exit Do
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)

            If Not Apollo.ApolloAPI.sx_Eof() Then
                Dim w_Fine As Boolean = False
                Do While True
                    Do While True
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            w_Fine = True
                            Exit Do
                        End If

                        w_CodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900)).Trim
                        If w_CodCliFor <> StringTable.GetString2(515286) Then
                            Apollo.ApolloAPI.sx_Skip(1)
                        Else
                            For wb = 1 To 9
                                x_Tmp(wb) = Space(30)
                                x_Articolo(wb) = Space(7)
                                x_AliIvaDes(wb) = StringTable.GetString2(64)
                                x_AliIva(wb) = 0
                                x_AliIvaCod(wb) = StringTable.GetString2(360)
                            Next wb

                            w_c = 0

                            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
                            For wb = 1 To 9
                                wm = wb - 1
                                w_Codice = StringTable.GetString2(134930) & Trim(Str(wm))
                                w_Articolo = Apollo.ApolloAPI.sx_GetString(w_Codice)
                                x_Articolo(wb) = Mid(w_Articolo, 1, 7)
                                x_AliIva(wb) = Val(AmountFormatter.DecodeAmountText(Mid(w_Articolo, 8, 9)))
                                x_AliIvaDes(wb) = Mid(w_Articolo, 17, 1)
                                If x_AliIvaDes(wb) = StringTable.GetString2(46) Then
                                    x_AliIvaDes(wb) = StringTable.GetString2(64)
                                Else
                                    x_AliIvaDes(wb) = StringTable.GetString2(46)
                                End If
                                If Mid(x_Articolo(wb), 1, 1) = StringTable.GetString2(44972) Or Mid(x_Articolo(wb), 1, 1) = StringTable.GetString2(46092) Then
                                    w_c = 1
                                End If
                                If x_Articolo(wb) = w_DataDoc Then
                                    w_c = 1
                                End If
                                If x_Articolo(wb) = w_ClientePOrig Then
                                    x_Articolo(wb) = w_Documento
                                End If
                                x_Tmp(wb) = StringTable.GetString2(1132370)
                                x_AliIvaCod(wb) = Mid(w_Articolo, 32, 1)
                            Next wb
                            ' As in CreateSummaryDocument, a marked record (w_c = 1) is skipped,
                            ' and an unmarked one leaves the inner loop to be summed.
                            If w_c <> 1 Then
                                Exit Do
                            End If
                            Apollo.ApolloAPI.sx_Skip(1)

                        End If
                    Loop
                    If w_Fine Then
                        Exit Do
                    End If

                    ' Only slots whose inverted flag is GetString2(64), meaning the stored flag
                    ' was GetString2(46), are considered. Each such code, after substitution, is
                    ' sought in the tertiary table, and its amount is added when found and the
                    ' field's first four characters match a fixed marker. With qualifying amounts
                    ' 10 and 5 and a non-matching 2, the total grows by 15.
                    For wb = 1 To 9
                        If x_AliIvaDes(wb) = StringTable.GetString2(64) Then
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            Apollo.ApolloAPI.sx_Seek(x_Articolo(wb))
                            If Apollo.ApolloAPI.sx_Found Then
                                w_plgdoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                                If Mid(w_plgdoc, 1, 4) = StringTable.GetString2(1132522) Then
                                    w_resocep = w_resocep + x_AliIva(wb)
                                End If
                            End If
                        End If
                    Next wb
                    ' The reference area is reselected before skipping because the seeks above
                    ' changed the selected area.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting139)
                    Apollo.ApolloAPI.sx_Skip(1)

                Loop
            End If

            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()

            ' The header table is reopened with a different first argument to write the total into
            ' a field of record 1, while the earlier open in this method only read from it.
            BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_Go(1)
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(410676), w_resocep)
            Apollo.ApolloAPI.sx_Close()

        End Sub

    End Module
End Namespace
