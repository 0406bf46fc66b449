' Runs three upkeep jobs over Apollo work areas, where each BatchRunner open or run call leaves
' one area current and the sx_ calls that follow act on it. QueryRecordName runs a SQL query built
' around a fiscal year and turns a non-empty result into a fixed message. SeekRecordWithFallback
' checks that the year exists in the exercise table and then in twelve numbering areas, returning
' the text for the first miss or "" when every seek finds it. RebuildImportTables rebuilds up to
' three mask tables through a "maschere.dat" work file and patches eighteen fixed rows in between.
' Each area is closed before the next one is opened, so the order of open, seek and close matters.
Namespace LegacyDataSync
Module LegacyRecordModule
    ''' <summary>
    ''' Returns "" when the query matches no row and one fixed string-table message when it matches
    ''' at least one, so callers can only test for empty or non-empty.
    ''' </summary>
    Public Function QueryRecordName(fiscalYear As String) As String
        Dim message As String = ""
        Dim strsql As String
        ' Each single quote is doubled before concatenation, so a year given as 20'24 goes into
        ' the text as 20''24 and stays inside its SQL string literal.
        Dim safeYear As String = Replace(fiscalYear, "'", "''")
        ' The statement is made of six clauses, each with two string-table fragments around
        ' safeYear. The first five end with the same fragment and the last with its own, so the
        ' year appears twelve times in the finished text.
        strsql = Resources2.StringTable.GetString2(1172622) + safeYear + Resources2.StringTable.GetString2(1172668) + safeYear + Resources2.StringTable.GetString2(1978)
        strsql = strsql + Resources2.StringTable.GetString2(1172726) + safeYear + Resources2.StringTable.GetString2(1172782) + safeYear + Resources2.StringTable.GetString2(1978)
        strsql = strsql + Resources2.StringTable.GetString2(1172840) + safeYear + Resources2.StringTable.GetString2(1172896) + safeYear + Resources2.StringTable.GetString2(1978)
        strsql = strsql + Resources2.StringTable.GetString2(1172954) + safeYear + Resources2.StringTable.GetString2(1173010) + safeYear + Resources2.StringTable.GetString2(1978)
        strsql = strsql + Resources2.StringTable.GetString2(1173068) + safeYear + Resources2.StringTable.GetString2(1173124) + safeYear + Resources2.StringTable.GetString2(1978)
        strsql = strsql + Resources2.StringTable.GetString2(1173182) + safeYear + Resources2.StringTable.GetString2(100984)

        ' The query area has to be open before sx_Query, and the work area that query runs in is
        ' the one that sx_RecCount-style calls read next.
        Data.BatchRunner.OpenQueryArea("", True)
        Dim ll As Integer = Apollo.ApolloAPI.sx_Query(strsql)
        ' The count is taken before sx_Close, because closing the area ends access to the query
        ' result.
        Dim total_rec As Integer = Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_Close()
        ' Only a positive count sets the message; zero leaves the "" it started with.
        If total_rec > 0 Then
            message = Resources2.StringTable.GetString2(2244)
        End If
        Return (message)
    End Function
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first miss: first the ESERCIZIO order of the
    ''' exercise table, then, for each part 1 to 4, three areas in turn, all searched through the
    ''' SERNUMDOR order. A nonzero sx_Seek result counts as not found.
    ''' </summary>
    Public Function SeekRecordWithFallback(fiscalYear As String) As String
        Dim message As String = ""
        Data.BatchRunner.OpenExerciseArea("", True)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("ESERCIZIO"))
        ' A year missing from the exercise table ends the check here, and none of the numbering
        ' areas is opened.
        If Apollo.ApolloAPI.sx_Seek(fiscalYear) <> 0 Then
            Apollo.ApolloAPI.sx_Close()
            message = "Esercizio: " + fiscalYear + " inesistente in tabella esercizi"
        Else
            Apollo.ApolloAPI.sx_Close()
            ' qll picks one opener in each of the three Select blocks, so the twelve searched
            ' areas are visited by part. For example, qll = 2 works through AA, then the area left
            ' by AcquireOrderLock, then BB.
            For qll = 1 To 4
                Select Case qll
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
                '*******************************************************************
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("SERNUMDOR"))
                ' The message names the table group and the part number through CStr(qll), so a
                ' miss in the third pass reads "...NUMERAZIONI_DOCS PARTE[3".
                If Apollo.ApolloAPI.sx_Seek(fiscalYear) <> 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    message = "Esercizio: " + fiscalYear + " inesistente in tabella NUMERAZIONI_DOCS PARTE[" + CStr(qll)
                    ' The early Return skips the sx_CloseAll at the end of the loop, but the area
                    ' that was searched has already been closed just above.
                    Return (message)
                Else
                    Apollo.ApolloAPI.sx_Close()
                End If
                Select Case qll
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        ' Part 2 calls AcquireOrderLock instead of an Open method. The SetOrder
                        ' and Seek that follow act on whatever area is current after that call.
                        Data.BatchRunner.AcquireOrderLock("")
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        Data.BatchRunner.RunScanSequence("", True)
                End Select
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("SERNUMDOR"))
                If Apollo.ApolloAPI.sx_Seek(fiscalYear) <> 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    message = "Esercizio: " + fiscalYear + " inesistente in tabella NUMERAZIONI_DOCS_FUTURI PARTE[" + CStr(qll)
                    Return (message)
                Else
                    Apollo.ApolloAPI.sx_Close()
                End If
                '
                Select Case qll
                    Case 1
                        Data.BatchRunner.RunOrderFive("", True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                End Select
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("SERNUMDOR"))
                If Apollo.ApolloAPI.sx_Seek(fiscalYear) <> 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    message = "Esercizio: " + fiscalYear + " inesistente in tabella NUMERAZIONI_PROFORMA PARTE[" + CStr(qll)
                    Return (message)
                Else
                    Apollo.ApolloAPI.sx_Close()
                End If
                '
            Next qll
            ' Reached only when all twelve seeks have succeeded, and message is still "" at this
            ' point.
            Apollo.ApolloAPI.sx_CloseAll()
        End If
        Return (message)
    End Function
    ''' <summary>
    ''' Runs three passes of the same shape, on the AK table, the lane table and the order-four
    ''' table. In each pass the table is counted, and when it has at most 2000 records it is copied
    ''' to a work file, emptied, refilled row by row from the source, and copied back over the
    ''' source. The 18-slot patch runs between the first and second passes.
    ''' </summary>
    Public Function RebuildImportTables() As Boolean
        Dim done As Boolean = False
        ' Opening this area makes it current, so the following sx_RecCount and sx_Go(106) both
        ' read the AK table.
        Data.BatchRunner.OpenReportExtraColumnAKTable("", True)
        Dim recordIndex As Integer
        Dim file_maschere As String
        Dim source_file As String
        '------------------------------------------------------------------
        Dim tag_maschere As Integer
        ' This counts the area just opened by OpenReportExtraColumnAKTable, and the same count gates the first
        ' rebuild.
        Dim ric_tot_eleme As Integer = Apollo.ApolloAPI.sx_RecCount()
        '
        Dim code As String
        Dim record_maschere As Integer
        Dim cmd_code As String
        ' maskKey is set from DES_MSKEY of record 106 while the AK table is still open from the
        ' call above, and that read happens before any pass can rewrite the table.
        Dim maskKey As String
        '-----------------------------------------
        Apollo.ApolloAPI.sx_Go(106)
        '
        maskKey = Trim(Apollo.ApolloAPI.sx_GetString("DES_MSKEY"))
        Apollo.ApolloAPI.sx_Close()
        ' The limit includes 2000, so a table of exactly 2000 records is rebuilt and one of 2001
        ' skips the whole pass, leaving done unchanged.
        If ric_tot_eleme <= 2000 Then
            ' The three passes build the work-file name the same way and differ only in the middle
            ' AppState piece (ButtonDetailsText, ButtonPreviousText or ButtonZoomText).
            file_maschere = SessionState.AppState.LicenseOwner + SessionState.AppState.ButtonDetailsText + SessionState.AppState.ClientNote + "maschere.dat"
            '
            If Dir(file_maschere, FileAttribute.Normal) <> "" Then Kill(file_maschere)
            ' source_file is kept because the same path is the target when the work file is copied
            ' back after the loop.
            source_file = SessionState.AppState.ReportExtraColumnAK
            ' The work file starts as a copy of the source, so it has the same fields and the
            ' COSADES order used next.
            FileUtilities.FileReplacer.ReplaceFile(source_file, file_maschere, Resources2.StringTable.GetString2(70))
            ' The handle returned for the work file is kept in tag_maschere so that the loop can
            ' switch back to this area with sx_Select.
            tag_maschere = Data.BatchRunner.TryOpenUniqueFile(file_maschere, Resources2.StringTable.GetString2(70), Resources2.StringTable.GetString2(396))
            '--------------------------------------------------------
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("COSADES"))
            ' Zap empties the work file, which is the current area after it is opened; the source
            ' table still holds every row that the loop will copy.
            Apollo.ApolloAPI.sx_Zap()
            '------------------------------------------
            '
            Data.BatchRunner.OpenReportExtraColumnAKTable("", True)
            '--------------------
            recordIndex = 1
            '
            Do While (True)
                '-------------------------------
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAKArea)
                ' Rows are reached by record number starting at 1, and the source area is selected
                ' again on each iteration because the body leaves the work area current. The loop
                ' ends when sx_Go goes past the last record and sx_Eof returns nonzero.
                Apollo.ApolloAPI.sx_Go(recordIndex)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                ' code and CAMBIASC are read while the source row is current, because the
                ' expansion rows below are written after switching to the work area.
                code = Apollo.ApolloAPI.sx_GetString("COD_MSKEY").Trim
                ' The Double is converted to Integer, so a stored 100.0 compares equal to 100 in
                ' the test below.
                record_maschere = Apollo.ApolloAPI.sx_GetDouble("CAMBIASC")
                '-------------------------------
                DatabaseAccess.LedgerDatabase.TransferRecord("COSADES")
                Apollo.ApolloAPI.sx_Select(tag_maschere)
                Apollo.ApolloAPI.sx_AppendBlank()
                ' TransferRecord is called twice: the first time with the source row current, and
                ' this time with the new blank work row current.
                DatabaseAccess.LedgerDatabase.TransferRecord("COSADES")
                '------------------------------------------
                ' CODICE MASCHERA e Record
                '------------------------------------------
                If record_maschere = 100 Then   '----- 
                    '
                    Apollo.ApolloAPI.sx_Select(tag_maschere)
                    '----
                    For qll = 1 To 100
                        '
                        cmd_code = "DIVENTA UN MENU"
                        ' record_maschere is always 100 inside this block, so qll 1 to 5 give 101
                        ' to 105 and a named entry. For example, qll = 3 gives 103, "PROFORMA".
                        ' Rows for qll 6 to 100 keep "DIVENTA UN MENU".
                        Select Case (qll + record_maschere)
                            Case Is = 101
                                cmd_code = "DEFATTURE"
                            Case Is = 102
                                cmd_code = "DDT"
                            Case Is = 103
                                cmd_code = "PROFORMA"
                            Case Is = 104
                                cmd_code = "ALTRI DOCUMENTI"
                            Case Is = 105
                                cmd_code = "STOCK MASTER"
                        End Select
                        '---------------
                        Apollo.ApolloAPI.sx_AppendBlank()
                        ' Every expansion row repeats the source row's COD_MSKEY, so a row with
                        ' CAMBIASC 100 ends up followed by 100 rows that differ by CAMBIASC, which
                        ' runs from 101 to 200.
                        Apollo.ApolloAPI.sx_Replace("COD_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(code))
                        Apollo.ApolloAPI.sx_PutDouble("CAMBIASC", 100 + qll)
                        Apollo.ApolloAPI.sx_Replace("DES_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmd_code))
                        ' The remaining fields take fixed string-table entries, and NOTE_MSKEY is
                        ' set to empty; only DES_MSKEY and CAMBIASC change from one expansion row
                        ' to the next.
                        Apollo.ApolloAPI.sx_Replace("CLIENTE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CODARCH", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CODMASK", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(681998)))
                        Apollo.ApolloAPI.sx_Replace("CAMPOCHI", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(45960)))
                        Apollo.ApolloAPI.sx_Replace("VALCAMPO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("VALDESC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CAMBIACMP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(46092)))
                        Apollo.ApolloAPI.sx_Replace("NOTE_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                        ' Each appended expansion row is committed before the next sx_AppendBlank.
                        Apollo.ApolloAPI.sx_Commit()
                    Next
                    '
                End If
                ' Appends go to the work area, so the source table's record numbers stay the same
                ' and counting upward by one visits each source row once.
                recordIndex = recordIndex + 1
            Loop
            '
            done = True
            '
            Apollo.ApolloAPI.sx_CloseAll()
            '
            ' attenzione perchè si deve chiudere nell'ordine invertito
            '
            FileUtilities.FileReplacer.ReplaceFile(file_maschere, source_file, Resources2.StringTable.GetString2(70))
            '
        End If
        '----------------------------------------------
        '
        '----------------------------
        Dim imp As Short() = New Short(20) {}
        ' maskKey still holds DES_MSKEY of record 106 as it was read before the first rebuild.
        ' Nothing above refreshes it, so this patch runs only when that row held the placeholder
        ' at that earlier point.
        If maskKey = "DIVENTA UN MENU" Then
            ' This area is opened with string-table entry 70 as its first argument, which is the
            ' same entry passed to ReplaceFile and TryOpenUniqueFile. The eighteen slot records
            ' are then patched in place in this area, not through a work file.
            Data.BatchRunner.OpenReportExtraColumnAKTable(Resources2.StringTable.GetString2(70), True)
            ' Slot numbers follow 106 + 200 × (slot − 1), which gives 106 for slot 1 and 3506 for
            ' slot 18.
            imp(1) = 106
            imp(2) = 306
            imp(3) = 506
            imp(4) = 706
            imp(5) = 906
            imp(6) = 1106
            imp(7) = 1306
            imp(8) = 1506
            imp(9) = 1706
            imp(10) = 1906
            imp(11) = 2106
            imp(12) = 2306
            imp(13) = 2506
            imp(14) = 2706
            imp(15) = 2906
            imp(16) = 3106
            imp(17) = 3306
            imp(18) = 3506

            ' Each slot is reached by record number with sx_Go, so a table shorter than a slot
            ' number leaves that slot pointing past its last record.
            For slot = 1 To 18
                Apollo.ApolloAPI.sx_Go(imp(slot))
                maskKey = Trim(Apollo.ApolloAPI.sx_GetString("DES_MSKEY"))
                ' maskKey is reused for each slot here. Only rows whose own DES_MSKEY is still the
                ' placeholder are overwritten; every other row keeps its values.
                If maskKey = "DIVENTA UN MENU" Then
                    Apollo.ApolloAPI.sx_Replace("DES_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(930890)))
                    Apollo.ApolloAPI.sx_Replace("CLIENTE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1173892)))
                    Apollo.ApolloAPI.sx_Replace("CODARCH", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1173902)))
                    Apollo.ApolloAPI.sx_Replace("CODMASK", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(291790)))
                    Apollo.ApolloAPI.sx_Replace("CAMPOCHI", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(173948)))
                    Apollo.ApolloAPI.sx_Replace("VALCAMPO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                    Apollo.ApolloAPI.sx_Replace("VALDESC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                    Apollo.ApolloAPI.sx_Replace("CAMBIACMP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                    Apollo.ApolloAPI.sx_Replace("NOTE_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    Apollo.ApolloAPI.sx_Commit()
                End If
            Next
            ' A final commit and close follow the per-row commits, and done is not set by this
            ' patch.
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Close()
        End If
        '--------------------------------------------------
        Data.BatchRunner.RunLaneSequence("", True)
        ' The count comes from the area that RunLaneSequence leaves current, and the same call
        ' opens the source again before the loop.
        ric_tot_eleme = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_Close()
        '
        If ric_tot_eleme <= 2000 Then
            ' Only the middle piece differs from the first pass, so this pass gets its own work
            ' file and doesn't reuse the first one.
            file_maschere = SessionState.AppState.LicenseOwner + SessionState.AppState.ButtonPreviousText + SessionState.AppState.ClientNote + "maschere.dat"

            If Dir(file_maschere, FileAttribute.Normal) <> "" Then Kill(file_maschere)
            ' In this pass the rows are read through LaneCursor and written back over
            ' ReportExtraColumnAY.
            source_file = SessionState.AppState.ReportExtraColumnAY
            FileUtilities.FileReplacer.ReplaceFile(source_file, file_maschere, Resources2.StringTable.GetString2(70))
            tag_maschere = Data.BatchRunner.TryOpenUniqueFile(file_maschere, Resources2.StringTable.GetString2(70), Resources2.StringTable.GetString2(396))
            '--------------------------------------------------------
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("COSADES"))
            Apollo.ApolloAPI.sx_Zap()
            '------------------------------------------
            '
            Data.BatchRunner.RunLaneSequence("", True)
            '--------------------
            recordIndex = 1
            '
            Do While (True)
                '-------------------------------
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LaneCursor)
                ' The loop reselects LaneCursor on each iteration, because the work area was made
                ' current during the previous one.
                Apollo.ApolloAPI.sx_Go(recordIndex)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                code = Apollo.ApolloAPI.sx_GetString("COD_MSKEY").Trim
                record_maschere = Apollo.ApolloAPI.sx_GetDouble("CAMBIASC")
                '-------------------------------
                DatabaseAccess.LedgerDatabase.TransferRecord("COSADES")
                Apollo.ApolloAPI.sx_Select(tag_maschere)
                Apollo.ApolloAPI.sx_AppendBlank()
                DatabaseAccess.LedgerDatabase.TransferRecord("COSADES")
                '------------------------------------------
                If record_maschere = 100 Then   '----- 
                    '
                    Apollo.ApolloAPI.sx_Select(tag_maschere)
                    '----
                    For qll = 1 To 100
                        '
                        cmd_code = "DIVENTA UN MENU"
                        ' This pass names four entries (101 to 104), so its expansion rows with
                        ' CAMBIASC from 105 to 200 keep "DIVENTA UN MENU".
                        Select Case (qll + record_maschere)
                            Case Is = 101
                                cmd_code = "DEFATTURE"
                            Case Is = 102
                                cmd_code = "DDT"
                            Case Is = 103
                                cmd_code = "PROFORMA"
                            Case Is = 104
                                cmd_code = "ALTRI DOCUMENTI"
                        End Select
                        '---------------
                        Apollo.ApolloAPI.sx_AppendBlank()
                        Apollo.ApolloAPI.sx_Replace("COD_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(code))
                        Apollo.ApolloAPI.sx_PutDouble("CAMBIASC", 100 + qll)
                        Apollo.ApolloAPI.sx_Replace("DES_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmd_code))
                        Apollo.ApolloAPI.sx_Replace("CLIENTE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CODARCH", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        ' This pass fills CODMASK, CAMPOCHI and CAMBIACMP from different
                        ' string-table entries than the first pass; the third pass uses the same
                        ' entries as this one.
                        Apollo.ApolloAPI.sx_Replace("CODMASK", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CAMPOCHI", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(173948)))
                        Apollo.ApolloAPI.sx_Replace("VALCAMPO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("VALDESC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CAMBIACMP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                        Apollo.ApolloAPI.sx_Replace("NOTE_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                        Apollo.ApolloAPI.sx_Commit()
                    Next
                    '
                End If
                recordIndex = recordIndex + 1
            Loop
            '
            done = True
            '
            Apollo.ApolloAPI.sx_CloseAll()
            '
            ' attenzione perchè si deve chiudere nell'ordine invertito
            '
            FileUtilities.FileReplacer.ReplaceFile(file_maschere, source_file, Resources2.StringTable.GetString2(70))
            '
        End If
        '------------------------

        Data.BatchRunner.RunOrderFour("", True)
        ' The third pass counts the area that RunOrderFour leaves current and applies the same
        ' 2000-record limit.
        ric_tot_eleme = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_Close()
        '
        If ric_tot_eleme <= 2000 Then
            file_maschere = SessionState.AppState.LicenseOwner + SessionState.AppState.ButtonZoomText + SessionState.AppState.ClientNote + "maschere.dat"

            If Dir(file_maschere, FileAttribute.Normal) <> "" Then Kill(file_maschere)
            ' In this pass the rows are read through ScanCursorThree and written back over
            ' FunctionMaskTemplate.
            source_file = SessionState.AppState.FunctionMaskTemplate
            FileUtilities.FileReplacer.ReplaceFile(source_file, file_maschere, Resources2.StringTable.GetString2(70))
            tag_maschere = Data.BatchRunner.TryOpenUniqueFile(file_maschere, Resources2.StringTable.GetString2(70), Resources2.StringTable.GetString2(396))
            '--------------------------------------------------------
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("COSADES"))
            Apollo.ApolloAPI.sx_Zap()
            '------------------------------------------
            '
            Data.BatchRunner.RunOrderFour("", True)
            '--------------------
            recordIndex = 1
            '
            Do While (True)
                '-------------------------------
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursorThree)
                ' ScanCursorThree is reselected on each iteration, for the same reason as in the
                ' earlier passes.
                Apollo.ApolloAPI.sx_Go(recordIndex)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                code = Apollo.ApolloAPI.sx_GetString("COD_MSKEY").Trim
                record_maschere = Apollo.ApolloAPI.sx_GetDouble("CAMBIASC")
                '-------------------------------
                DatabaseAccess.LedgerDatabase.TransferRecord("COSADES")
                Apollo.ApolloAPI.sx_Select(tag_maschere)
                Apollo.ApolloAPI.sx_AppendBlank()
                DatabaseAccess.LedgerDatabase.TransferRecord("COSADES")
                '------------------------------------------
                If record_maschere = 100 Then   '----- 
                    '
                    Apollo.ApolloAPI.sx_Select(tag_maschere)
                    '----
                    For qll = 1 To 100
                        '
                        cmd_code = "DIVENTA UN MENU"
                        ' This pass names six entries. For example, qll = 6 gives 106,
                        ' "STRART-STOP SERVICE", and rows from 107 to 200 keep the placeholder.
                        Select Case (qll + record_maschere)
                            Case Is = 101
                                cmd_code = "DEFATTURE"
                            Case Is = 102
                                cmd_code = "DDT"
                            Case Is = 103
                                cmd_code = "PROFORMA"
                            Case Is = 104
                                cmd_code = "ALTRI DOCUMENTI"
                            Case Is = 105
                                cmd_code = "STOCK MASTER"
                            Case Is = 106
                                cmd_code = "STRART-STOP SERVICE"
                        End Select
                        '---------------
                        Apollo.ApolloAPI.sx_AppendBlank()
                        Apollo.ApolloAPI.sx_Replace("COD_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(code))
                        Apollo.ApolloAPI.sx_PutDouble("CAMBIASC", 100 + qll)
                        Apollo.ApolloAPI.sx_Replace("DES_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmd_code))
                        Apollo.ApolloAPI.sx_Replace("CLIENTE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CODARCH", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CODMASK", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CAMPOCHI", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(173948)))
                        Apollo.ApolloAPI.sx_Replace("VALCAMPO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("VALDESC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                        Apollo.ApolloAPI.sx_Replace("CAMBIACMP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                        Apollo.ApolloAPI.sx_Replace("NOTE_MSKEY", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                        Apollo.ApolloAPI.sx_Commit()
                    Next
                    '
                End If
                recordIndex = recordIndex + 1
            Loop
            '
            done = True
            '
            Apollo.ApolloAPI.sx_CloseAll()
            '
            ' attenzione perchè si deve chiudere nell'ordine invertito
            '
            FileUtilities.FileReplacer.ReplaceFile(file_maschere, source_file, Resources2.StringTable.GetString2(70))
            '
        End If

        ' done is True when at least one of the three passes ran. It is False only when all three
        ' counts are above 2000, whether or not the slot patch ran.
        Return done
    End Function


End Module
End Namespace
