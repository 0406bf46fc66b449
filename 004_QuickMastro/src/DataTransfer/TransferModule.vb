' Copies prior-period records into current-period tables through the ApolloAPI sx_ calls. For each
' source record it decides whether to append it, overwrite a matching record, or skip it, and
' lists what it changed in a UC_DataGridView. File names join AppState parts with a period value
' one less than Val(AppState.ClientNote). SyncGridRecords and RestoreClientData both call
' ExportDBF_delPrevele first, then run the same copy, RunProcess and BatchRunner preparation
' before walking SecondaryPageCursor against ReportTertiaryTableArea. ImportRecords and
' UpdateCatalog fill ReportExtraColumnAFArea. Every read and write acts on whichever work area
' sx_Select made current, so the Select before each step matters.
Imports UC_FLEXGRID.UC_DataGridView
Imports UC_FLEXGRID
Imports Apollo
Imports QuickMastro.MsgBoxOverrides
Imports Data
Imports SessionState
Imports Resources2
Imports ApolloFormatting
Imports ProgressDialogs
Imports Connections
Imports AmountTools
Namespace DataTransfer
''' <summary>
''' SyncGridRecords and RestoreClientData call ExportDBF_delPrevele before opening any tables of
''' their own. That routine ends with sx_CloseAll, which would close anything opened before it.
''' </summary>
Module TransferModule
    ''' <summary>
    ''' Set to True the first time SyncGridRecords finds a source type that differs from the stored
    ''' one, so that information message appears at most once while the module lives. Nothing in
    ''' this module resets it.
    ''' </summary>
    Private cgo As Boolean
    Private cgp As Boolean
    ''' <summary>
    ''' Returns how many times the code changed among appended records. It returns 0 when the user
    ''' answers No, and also 0 when the source file is missing.
    ''' </summary>
    Function ImportRecords() As Integer
        Dim DScli As String
        Dim buffer2(15000) As Byte
        Dim num As Integer
        Dim idx As Integer
        Dim wCODSTUD As String
        Dim lDSstudente As String
        Dim wdata As String
        Dim annomese As String
        Dim ctrComet As Integer
        Dim wlastcode As String
        Dim wnewcode As String

        ImportRecords = 0
        idx = 0
        wlastcode = ""
        ' Answering No leaves with the result already 0 and no table opened.
        If MsgBox(StringTable.GetString2(1299472), MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then
            Exit Function
        End If
        ' The target table is opened before the source path is checked, which is why the
        ' missing-file branch below calls sx_CloseAll.
        BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
        ' The period is Val(ClientNote) - 1, formatted with a format taken from the string table.
        ' Val returns 0 for non-numeric text, which makes the period -1.
        annomese = (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))
        DScli = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonNoneText & annomese & StringTable.GetString2(90252)
        ' Dir returns an empty string when no normal file matches the name, so a missing source
        ' file gives a message and stops.
        If Dir(DScli, vbNormal) = "" Then
            MsgBox(StringTable.GetString2(1299658), MsgBoxStyle.Information, StringTable.GetString2(1720))
            ApolloAPI.sx_CloseAll()
            Exit Function
        End If
        ' ctrComet holds the work-area handle of the source file and is passed to sx_Select on
        ' each pass of the loop.
        ctrComet = BatchRunner.TryOpenUniqueFile(DScli, "", StringTable.GetString2(396))
        num = 1
        ' Walks the source by physical record number (sx_Go 1, 2, 3, ...) rather than by index
        ' order. It stops at the first number that leaves the cursor at end of file.
        Do
            ApolloAPI.sx_Select(ctrComet)
            ApolloAPI.sx_Go(num)
            If ApolloAPI.sx_Eof() Then Exit Do
            wCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(31266)).Trim
            lDSstudente = ApolloAPI.sx_GetString(StringTable.GetString2(31298)).Trim
            ' The key is the code cut or space-padded to 13 characters plus the description cut or
            ' padded to 3. For example, code "AB12" and description "X" give "AB12" with nine
            ' spaces, then "X" with two spaces: 16 characters in all.
            wnewcode = Mid(wCODSTUD & Space(13), 1, 13) & Mid(lDSstudente & Space(3), 1, 3)

            ' The raw record is read into buffer2 before the area switches, because the target
            ' area becomes current next. PutRecord writes these bytes unchanged, so the layouts
            ' must match and the record must fit the 15001-byte buffer.
            ApolloAPI.sx_GetRecord(buffer2)
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            ' sx_Seek returns 0 when the key is absent. Only absent keys are appended, so running
            ' the import again adds no key that is already present.
            If ApolloAPI.sx_Seek(wnewcode) = 0 Then
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_PutRecord(buffer2)
                ApolloAPI.sx_Commit()
                ' The counter goes up only when the code differs from the previously appended one.
                ' Appending codes A, A, B, A in that order counts 3, not 2.
                If wlastcode <> wCODSTUD Then
                    idx = idx + 1
                End If
                wlastcode = wCODSTUD
            End If
            num = num + 1
        Loop
        ' All work areas, source and target, are closed before the count is returned.
        ApolloAPI.sx_CloseAll()
        ImportRecords = idx
    End Function
    ''' <summary>
    ''' Has no explicit return value. Its effects are the table writes and the lines added to
    ''' dwgDGV.
    ''' </summary>
    Function SyncGridRecords(ByRef dwgDGV As UC_DataGridView)
        Dim wannoora As String
        Dim xelim As Integer
        Dim buffer2(15000) As Byte
        Dim ctrComet As Integer
        Dim i As Integer
        Dim lastvv As Integer
        Dim wCODSTUD As String
        Dim wCODCORS As String
        Dim lDSelign As String
        Dim lTot As Integer
        Dim IsAvelign As Boolean

        ' The prompt includes four characters of CurrencyCode starting at position 7. Cancel
        ' leaves before any file or table is touched.
        If MsgBox(StringTable.GetString2(1299726) & Mid(AppState.CurrencyCode, 7, 4) & StringTable.GetString2(1299852), MsgBoxStyle.OkCancel + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
            Exit Function
        End If
        ' Runs before any table here is opened, because ExportDBF_delPrevele ends with
        ' sx_CloseAll.
        ExportDBF_delPrevele(dwgDGV)

        Dim IncALunni As Boolean = False
        ' This question is asked only when IsStateAllowed is true. DefaultButton2 makes No the
        ' default, so IncALunni stays False unless Yes is chosen explicitly.
        If AppHelpers.IsStateAllowed() Then
            If MsgBox(StringTable.GetString2(1300108), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbYes Then
                IncALunni = True
            End If
        End If
        Dim IncClienti As Boolean = False
        ' IncClienti later controls two things: whether matching records are rewritten, and
        ' whether existing status-lock records are overwritten.
        If MsgBox(StringTable.GetString2(1300258), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbYes Then
            IncClienti = True
        End If
        ' Str puts a leading space before non-negative numbers, and Trim removes it. A
        ' one-character result then gets a string-table prefix before it is used in file names.
        wannoora = Trim(Str(Val(AppState.ClientNote) - 1))
        If Len(wannoora) = 1 Then wannoora = StringTable.GetString2(1580) & wannoora
        Dim DSnewdwg As String
        DSnewdwg = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & wannoora & StringTable.GetString2(90252)
        ' When the prior-period file is absent the routine ends here silently, with no message.
        If Not System.IO.File.Exists(DSnewdwg) Then

        Else
            Dim rDS As String
            ' The destination name uses ClientNote itself, not the decremented period held in
            ' wannoora.
            rDS = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCalculateText & AppState.ClientNote & StringTable.GetString2(90252)
            Riga.FileTransfer.FileTransferModule.CopyRecordFile(DSnewdwg, rDS)

            ' The progress form is driven by hand at fixed steps (10, 20, 30) through the
            ' preparation. The per-record loop then takes it over.
            Dim Myprogax As New ProgressForm
            Myprogax.ProgressBar.Maximum = 100
            Myprogax.ProgressBar.Value = 10
            Myprogax.labeltop.Text = StringTable.GetString2(1300454)
            Myprogax.labelfondo.Text = Str(Int((Myprogax.ProgressBar.Value / Myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
            Myprogax.Show()
            Myprogax.Refresh()
            ' DoEvents lets the form repaint before the blocking RunProcess and BatchRunner calls
            ' that follow.
            Application.DoEvents()

            ' RestoreClientData runs these same three RunProcess calls, in the same order, before
            ' its BatchRunner steps.
            LicenseVerifier.RunProcess(AppState.ReportTargetText, False, False, False)
            LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)
            LicenseVerifier.RunProcess(AppState.ButtonCalculateText, False, False, False)

            Myprogax.ProgressBar.Value = 20
            Myprogax.labelfondo.Text = Str(Int((Myprogax.ProgressBar.Value / Myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
            Myprogax.Show()
            Myprogax.Refresh()
            Application.DoEvents()

            BatchRunner.RunSecondaryOrderPass("", True)
            BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)

            Myprogax.ProgressBar.Value = 30
            Myprogax.labelfondo.Text = Str(Int((Myprogax.ProgressBar.Value / Myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
            Myprogax.Refresh()
            Application.DoEvents()

            LicenseVerifier.CREAIND3()

            ' The page batch runs before this period's file is opened. SecondaryPageCursor and
            ' ReportTertiaryTableArea, used in the loop, come from these BatchRunner calls.
            BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
            Dim NumDBFCLI As String
            NumDBFCLI = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.WebsiteUrl & wannoora & StringTable.GetString2(90252)
            ' A missing file closes the progress form and every area before reporting, so nothing
            ' stays open after the early exit.
            If Not System.IO.File.Exists(NumDBFCLI) Then
                Myprogax.Close()
                ApolloAPI.sx_CloseAll()
                MsgBox(StringTable.GetString2(265176) & Trim(NumDBFCLI) & StringTable.GetString2(153056), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Function
            End If
            ' ctrComet now names this file's area. It is searched later by code for the secondary
            ' copy into ThirdCursor2.
            ctrComet = BatchRunner.TryOpenUniqueFile(NumDBFCLI, "", StringTable.GetString2(396))
            If ctrComet = 0 Then
                Myprogax.Close()
                MsgBox(StringTable.GetString2(265868) & NumDBFCLI, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                ApolloAPI.sx_CloseAll()
                Exit Function
            End If
            ' Sets the index order on the area current after opening, which the later
            ' sx_Seek(bCODSTUD) on ctrComet relies on.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            ' Field overwrites are switched off for periods below 16 whatever the user answered.
            ' For example, wannoora "15" gives Val 15, so IncALunni becomes False.
            If Val(wannoora) < 16 Then
                IncALunni = False
            End If
            Dim lastwval As Integer = -15
            Dim percVal As Integer = 0
            ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
            ' The loop is bounded by the record count and also stops on Eof after each Skip,
            ' whichever comes first.
            Dim lTotRec As Integer = ApolloAPI.sx_RecCount()
            ApolloAPI.sx_GoTop()

            For i = 1 To lTotRec
                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                Dim bCODSTUD As String
                Dim xTIPlezi As String
                Dim codClRip As String
                Dim bDSStudente As String
                Dim bCodAlunno As String
                Dim bNUMPER As String
                Dim bCODVIA As String
                Dim bNUMCIVIC As String
                Dim bCODfisc As String
                Dim BBcodelenco As String

                bCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(649000))
                codClRip = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(46662)))
                xTIPlezi = ApolloAPI.sx_GetString(StringTable.GetString2(387510))
                bNUMPER = ApolloAPI.sx_GetString(StringTable.GetString2(131688))
                bCODVIA = ApolloAPI.sx_GetString(StringTable.GetString2(131700))
                bCODfisc = ApolloAPI.sx_GetString(StringTable.GetString2(254324))

                bNUMCIVIC = ApolloAPI.sx_GetString(StringTable.GetString2(254346))
                bDSStudente = ApolloAPI.sx_GetString(StringTable.GetString2(132070))
                bCodAlunno = ApolloAPI.sx_GetString(StringTable.GetString2(44948))

                ' percVal is clamped to 1..100. The display refreshes on the first record, or when
                ' percVal has grown 5 points since the last shown value; And binds tighter than
                ' Or. With lTotRec 400, record 1 shows 1% and the next refresh comes at record 24
                ' (6%).
                If lastvv < i + 10 Or i = 1 Then
                    lastvv = i
                    percVal = Int((lastvv / lTotRec) * 100)
                    If percVal = 0 Then
                        percVal = 1
                    End If
                    If percVal > 100 Then
                        percVal = 100
                    End If
                    If percVal >= lastwval + 5 And lastwval < 100 Or i = 1 Then
                        Myprogax.ProgressBar.Maximum = 100
                        Myprogax.ProgressBar.Value = percVal
                        Myprogax.labeltop.Text = StringTable.GetString2(1300504) & bCODSTUD & StringTable.GetString2(480) & codClRip
                        Myprogax.labelfondo.Text = Str(Int((Myprogax.ProgressBar.Value / Myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                        lastwval = percVal
                        Myprogax.Show()
                        Myprogax.Refresh()
                    End If
                End If
                ' wIscai decides the action for this source row: 0 skips it, 1 overwrites the
                ' found record, 2 appends a new one, and -1 stops the loop.
                Dim wIscai As Integer = 0
                Dim trovosto As Boolean = False

                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' Source rows whose codClRip equals this string-table value are never looked up.
                ' They fall into the not-found branch, which then sets them to skip.
                If codClRip <> StringTable.GetString2(127722) Then
                    If ApolloAPI.sx_Seek(bCODSTUD) Then
                        trovosto = True
                    End If
                End If
                If trovosto Then
                    wIscai = 0
                    ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    Dim CODCLI As String
                    Dim cod_cli_rip As String
                    Dim CODVIA As String
                    Dim CODfisc As String
                    Dim DSST As String

                    CODCLI = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                    cod_cli_rip = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim
                    BBcodelenco = ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                    CODfisc = ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                    CODVIA = ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                    DSST = ApolloAPI.sx_GetString(StringTable.GetString2(132070))
                    wCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(44948))
                    ' With IncALunni set, five source fields are written into the found record
                    ' straight away. These writes stay even if the row is skipped afterwards.
                    If IncALunni Then
                        ApolloAPI.sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(bNUMPER))
                        ApolloAPI.sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(bCODVIA))
                        ApolloAPI.sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(bCODfisc))
                        ApolloAPI.sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(bNUMCIVIC))
                        ApolloAPI.sx_Replace(StringTable.GetString2(44948), 1024, ByteConverter.ToDefaultBytes(bCodAlunno))
                        ApolloAPI.sx_Commit()
                    End If

                    ' When the stored and source codes agree, the record is rewritten only if
                    ' IncClienti is set and the source type is one of the two string-table values.
                    If cod_cli_rip = codClRip Then
                        wIscai = 0
                        If IncClienti Then
                            If xTIPlezi = StringTable.GetString2(58) Or xTIPlezi = StringTable.GetString2(330) Then
                                wIscai = 1
                            End If
                        End If
                    Else
                        ' OkCancel (1) plus AbortRetryIgnore (2) equals 3, the YesNoCancel style.
                        ' The box therefore returns 6 (Yes), 7 (No) or 2 (Cancel), which the
                        ' checks below map to 1, 0 and -1.
                        xelim = MsgBox(StringTable.GetString2(1300550) & AppState.ClientNote & StringTable.GetString2(480) & CODCLI & StringTable.GetString2(480) & cod_cli_rip & StringTable.GetString2(1300672) & wannoora & StringTable.GetString2(480) & bCODSTUD & StringTable.GetString2(480) & codClRip & StringTable.GetString2(1300692) & wannoora, MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, StringTable.GetString2(1720))

                        If xelim = 6 Then
                            wIscai = 1
                        End If
                        If xelim = 7 Then
                            wIscai = 0
                        End If
                        If xelim = 2 Then
                            wIscai = -1
                        End If
                    End If
                Else
                    ' An unfound code is appended. BBcodelenco takes the source type so that the
                    ' type comparisons below treat the two as equal.
                    wIscai = 2
                    BBcodelenco = xTIPlezi
                    If codClRip = StringTable.GetString2(127722) Then
                        wIscai = 0
                    End If

                End If

                ' The tertiary cursor still sits on the record found by Seek. For 1 the raw source
                ' bytes overwrite that record; for 2 a blank record is appended first and filled.
                If wIscai = 1 Or wIscai = 2 Or wIscai = 3 Then
                    ' Builds an eight-character stamp from characters 1-2, 4-5 and 7-10 of
                    ' CurrentDateTimeText. For example, "AB/CD/EFGH ..." gives "ABCDEFGH".
                    wCODCORS = Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
                    ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                    ApolloAPI.sx_GetRecord(buffer2)
                    ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    If wIscai = 2 Then
                        ApolloAPI.sx_AppendBlank()
                        dwgDGV.AddItem(StringTable.GetString2(1300778) & bCODSTUD & StringTable.GetString2(480) & codClRip, -1)
                    Else
                        dwgDGV.AddItem(StringTable.GetString2(1300820) & bCODSTUD & StringTable.GetString2(480) & codClRip, -1)
                    End If
                    ApolloAPI.sx_PutRecord(buffer2)
                    ' After the raw copy, two fields are set: this stamp, and the type kept in
                    ' BBcodelenco.
                    ApolloAPI.sx_Replace(StringTable.GetString2(529100), 1024, ByteConverter.ToDefaultBytes(wCODCORS))
                    ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(BBcodelenco))
                    ApolloAPI.sx_Commit()

                    ' Only rows whose type is unchanged and is one of the two string-table values
                    ' go on to copy their ctrComet record, matched by code, into ThirdCursor2.
                    If xTIPlezi = BBcodelenco And (xTIPlezi = StringTable.GetString2(58) Or xTIPlezi = StringTable.GetString2(330)) Then
                        ApolloAPI.sx_Select(ctrComet)
                        If ApolloAPI.sx_Seek(bCODSTUD) Then
                            ApolloAPI.sx_GetRecord(buffer2)
                            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            Dim wnew As Boolean = False
                            ' A newly appended row always appends in ThirdCursor2 as well.
                            ' Otherwise a code missing there is reported and appended, and a code
                            ' already present sets wnew so the existing record is overwritten.
                            If wIscai = 2 Then
                                ApolloAPI.sx_AppendBlank()
                            Else
                                If ApolloAPI.sx_Seek(bCODSTUD) = 0 Then
                                    dwgDGV.AddItem(StringTable.GetString2(1300866) & bCODSTUD & StringTable.GetString2(480) & codClRip & StringTable.GetString2(1300966), -1)
                                    ApolloAPI.sx_AppendBlank()
                                Else
                                    wnew = True
                                End If
                            End If
                            If wnew Then
                                ' Indexes are closed while the whole record is replaced. They are
                                ' reopened from IndexPath afterwards, and the order tag is set
                                ' again so later Seek calls on ThirdCursor2 still find codes.
                                ApolloAPI.sx_CloseIndexes()
                                Dim bCODRID As String
                                Dim bCODTIP As String

                                ' Both fields are read before PutRecord replaces the whole record.
                                ' Each is written back only when it was non-blank, so existing
                                ' values survive the copy.
                                bCODRID = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(94250)))
                                bCODTIP = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(94270)))
                                ApolloAPI.sx_PutRecord(buffer2)
                                If bCODRID <> "" Then ApolloAPI.sx_Replace(StringTable.GetString2(94250), 1024, ByteConverter.ToDefaultBytes(bCODRID))
                                If bCODTIP <> "" Then ApolloAPI.sx_Replace(StringTable.GetString2(94270), 1024, ByteConverter.ToDefaultBytes(bCODTIP))

                                lTot = ApolloAPI.sx_IndexOpen(AppState.IndexPath & StringTable.GetString2(177568))
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            Else
                                ApolloAPI.sx_PutRecord(buffer2)
                                ApolloAPI.sx_Commit()
                            End If
                        Else
                            ' The code is absent from the ctrComet file, so only a grid line is
                            ' added and ThirdCursor2 is left unchanged.
                            dwgDGV.AddItem(StringTable.GetString2(1300866) & bCODSTUD & StringTable.GetString2(480) & codClRip, -1)
                        End If
                    End If
                    If xTIPlezi <> BBcodelenco Then
                        If cgo = False Then
                            MsgBox(StringTable.GetString2(1301014), MsgBoxStyle.Information, StringTable.GetString2(1720))
                            cgo = True
                        End If
                    End If
                End If
                ' Cancel ends the record loop. The status-lock phase below still runs.
                If wIscai = -1 Then
                    Exit For
                End If

                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof Then
                    Exit For
                End If
            Next

            ' Closes every area before the second phase opens its own tables.
            ApolloAPI.sx_CloseAll()            '*********************** SX FINE************************
            LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)

            Dim aaaf1 As Boolean = False
            ' Second phase: copies this period's ListBoxDefault file into StatusLockFileArea.
            BatchRunner.OpenStatusLockFileTable(StringTable.GetString2(70), True)
            lDSelign = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ListBoxDefault & wannoora & StringTable.GetString2(90252)
            ' aaaf1 marks a missing or unopenable file. In that case the copy loop is skipped, but
            ' the progress form is still closed below.
            If Not System.IO.File.Exists(lDSelign) Then
                ApolloAPI.sx_CloseAll()
                aaaf1 = True
            Else
                ctrComet = BatchRunner.TryOpenUniqueFile(lDSelign, "", StringTable.GetString2(396))
                If ctrComet = 0 Then
                    ApolloAPI.sx_CloseAll()
                    MsgBox(StringTable.GetString2(265868) & lDSelign, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    aaaf1 = True
                End If
            End If
            If aaaf1 Then
            Else
                ' Unlike the first loop, this one walks the file in index order with GoTop and
                ' Skip until Eof.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                ApolloAPI.sx_GoTop()
                Do
                    ApolloAPI.sx_Select(ctrComet)
                    If ApolloAPI.sx_Eof() Then Exit Do
                    IsAvelign = False
                    wCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(94358))
                    ApolloAPI.sx_GetRecord(buffer2)

                    ApolloAPI.sx_Select(BatchRunner.StatusLockFileArea)
                    ' Codes missing from the target are appended. Existing records are overwritten
                    ' only when IncClienti was answered Yes; otherwise they keep their data.
                    If ApolloAPI.sx_Seek(wCODSTUD) = 0 Then
                        ApolloAPI.sx_AppendBlank()
                        IsAvelign = True
                    End If
                    If IsAvelign Or IncClienti Then
                        ApolloAPI.sx_PutRecord(buffer2)
                    End If
                    ApolloAPI.sx_Commit()
                    ApolloAPI.sx_Select(ctrComet)
                    ApolloAPI.sx_Skip(1)
                Loop
            End If

            ApolloAPI.sx_CloseAll()                '*********************** SX FINE************************
            ' The progress form is closed only after every area has been closed.
            Myprogax.Close()
            LicenseVerifier.RunProcess("", False, False, False)
        End If
    End Function
    ''' <summary>
    ''' Merges the prior-period SupportEmail file into ReportOutputTextArea, record by record. Each
    ''' added or changed row is reported in dwgDGV. Both public copy routines call it first.
    ''' </summary>
    Private Sub ExportDBF_delPrevele(ByRef dwgDGV As UC_DataGridView)
        Dim xelim As Integer
        Dim buffer2(15000) As Byte
        Dim wCODSTUD As String
        Dim ctrComet As Integer
        Dim bCODSTUD As String
        Dim lDSstud As String
        Dim bcodRid As String
        Dim wDSStud As String
        Dim wIscai As Integer
        Dim lrec As Integer
        Dim lrep As Integer
        Dim lastwval As Integer
        Dim lastvv As Integer
        Dim last_prog As Integer
        Dim myprogax As ProgressForm
        Dim lanno As String

        ' RunProcess with SupportEmail runs before the file name is built and the file is opened.
        LicenseVerifier.RunProcess(AppState.SupportEmail, False, False, False)
        ' Trim(Str(...)) removes Str's leading space. Val then parses the result again and formats
        ' it with the string-table format.
        lanno = Trim(Str(Val(AppState.ClientNote) - 1))
        lanno = Val(lanno).ToString(StringTable.GetString2(498))
        lDSstud = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.SupportEmail & lanno & StringTable.GetString2(90252)
        ' A missing source file makes the routine return silently, so the caller carries on.
        If Not System.IO.File.Exists(lDSstud) Then
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If
        ctrComet = BatchRunner.TryOpenUniqueFile(lDSstud, "", StringTable.GetString2(396))

        If ctrComet = 0 Then
            MsgBox(StringTable.GetString2(265868) & lDSstud, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        ' The target table is opened after the source. Its area is then made current by the
        ' sx_Select calls in the loop.
        BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
        ApolloAPI.sx_Select(ctrComet)
        lrec = ApolloAPI.sx_RecCount()

        ' Starting lastwval at -100 makes the first progress check pass.
        lastwval = -100
        lastvv = 0
        lrep = 1
        last_prog = 0
        myprogax = New ProgressForm
        Do
            ApolloAPI.sx_Select(ctrComet)
            ' Reads by physical record number and stops at the first number past the last record.
            ApolloAPI.sx_Go(lrep)
            If ApolloAPI.sx_Eof Then Exit Do
            bCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(79034))
            lDSstud = ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
            bcodRid = ApolloAPI.sx_GetString(StringTable.GetString2(79050))
            wCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(131136))
            wDSStud = ApolloAPI.sx_GetString(StringTable.GetString2(131148))

            ' Progress is computed every sixth record: records 1, 7, 13 and so on. With lrec 200,
            ' record 1 shows 1%, record 7 gives 3%, which is too small a step, and record 13 shows
            ' 6%.
            If lrep > lastvv + 5 Or lrep = 1 Then
                lastvv = lrep
                last_prog = Int((lastvv / lrec) * 100)
                If last_prog = 0 Then
                    last_prog = 1
                End If
                If last_prog > 100 Then
                    last_prog = 100
                End If
                If last_prog >= lastwval + 5 And lastwval < 100 Or last_prog = 1 Then
                    myprogax.ProgressBar.Maximum = 100
                    myprogax.ProgressBar.Value = last_prog
                    myprogax.labeltop.Text = StringTable.GetString2(1301430) & bCODSTUD & StringTable.GetString2(480) & lDSstud
                    myprogax.labelfondo.Text = Str(Int((myprogax.ProgressBar.Value / myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                    lastwval = last_prog
                    myprogax.Show()
                    myprogax.Refresh()
                End If
            End If
            wIscai = 0
            ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
            ' A code found in the target is compared by its description. A missing code becomes an
            ' append (2).
            If ApolloAPI.sx_Seek(bCODSTUD) Then
                wIscai = 0
                ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                Dim bCODStudSto As String
                Dim lDSStudSto As String
                Dim bcodRidSto As String
                Dim CODMAT As String
                Dim DSGRP As String

                bCODStudSto = ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                lDSStudSto = ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
                bcodRidSto = ApolloAPI.sx_GetString(StringTable.GetString2(79050))
                CODMAT = ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                DSGRP = ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                If lDSStudSto = lDSstud Then
                    wIscai = 0
                Else
                    ' Same Yes/No/Cancel box as in SyncGridRecords (1 + 2 = 3): Yes rewrites, No
                    ' keeps, Cancel stops.
                    xelim = MsgBox(StringTable.GetString2(1301478) & AppState.ClientNote & StringTable.GetString2(480) & bCODStudSto & StringTable.GetString2(480) & lDSStudSto & StringTable.GetString2(1300672) & lanno & StringTable.GetString2(480) & bCODSTUD & StringTable.GetString2(480) & lDSstud & StringTable.GetString2(1300692) & lanno, MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, StringTable.GetString2(1720))
                    If xelim = 6 Then
                        wIscai = 1
                    End If
                    If xelim = 7 Then
                        wIscai = 0
                    End If
                    If xelim = 2 Then
                        wIscai = -1
                    End If
                End If
                ' Even after No or a matching description, the record is rewritten when either of
                ' the two other fields differs. So No skips the row only when those fields already
                ' match.
                If wIscai = 0 Then
                    If wCODSTUD <> CODMAT Or wDSStud <> DSGRP Then
                        wIscai = 1
                    End If

                End If
            Else
                wIscai = 2 'rownew
            End If
            ' The raw source bytes either overwrite the found target record or fill the blank one
            ' just appended.
            If wIscai = 1 Or wIscai = 2 Then
                ApolloAPI.sx_Select(ctrComet)
                ApolloAPI.sx_GetRecord(buffer2)
                ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                If wIscai = 2 Then
                    ApolloAPI.sx_AppendBlank()
                    dwgDGV.AddItem(StringTable.GetString2(1301618) & bCODSTUD & StringTable.GetString2(480) & lDSstud, -1)
                Else
                    dwgDGV.AddItem(StringTable.GetString2(1301662) & bCODSTUD & StringTable.GetString2(480) & lDSstud, -1)
                End If
                ApolloAPI.sx_PutRecord(buffer2)
            End If
            ' Cancel stops the merge. The areas are still closed and the form is still closed
            ' below.
            If wIscai = -1 Then Exit Do
            ApolloAPI.sx_Select(ctrComet)
            lrep = lrep + 1
        Loop
        ApolloAPI.sx_CloseAll()
        myprogax.Close()
        myprogax.Refresh()
    End Sub
    ''' <summary>
    ''' Adds to ReportExtraColumnAFArea each record of the prior-period ButtonNoneText file whose
    ''' key is not yet present. Fields are written one by one rather than as a raw record copy.
    ''' </summary>
    Public Function UpdateCatalog() As Boolean
        Dim wCODSTUD As String
        Dim lDSstudente As String
        Dim ctrComet As Integer
        Dim lastwval As Integer
        Dim i As Integer
        Dim j As Integer
        Dim curtot As Decimal
        Dim lDScli As String
        Dim lDSelign As String
        Dim wnewcode As String
        Dim lrec As Integer
        Dim percVal As Integer
        Dim myprogax As ProgressForm
        Dim lanno As String

        ' The result is set to True here and nothing afterwards changes it.
        UpdateCatalog = True
        lanno = Trim(Str(Val(AppState.ClientNote) - 1))
        ' One-character periods get the string-table prefix, as in SyncGridRecords.
        If Len(lanno) = 1 Then
            lanno = StringTable.GetString2(1580) & lanno
        End If
        lDScli = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonNoneText & lanno & StringTable.GetString2(90252)
        ' This check comes before any table is opened, so the early exit needs no sx_CloseAll.
        If Not System.IO.File.Exists(lDScli) Then
            Exit Function
        End If
        BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
        lDSelign = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonNoneText & lanno & StringTable.GetString2(90252)
        If Not System.IO.File.Exists(lDSelign) Then
            ApolloAPI.sx_CloseAll()
            MsgBox(StringTable.GetString2(265176) & Trim(lDSelign) & StringTable.GetString2(153056), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Function
        End If
        ctrComet = BatchRunner.TryOpenUniqueFile(lDSelign, "", StringTable.GetString2(396))
        If ctrComet = 0 Then
            MsgBox(StringTable.GetString2(265868) & lDSelign, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            ApolloAPI.sx_CloseAll()
            Exit Function
        End If
        ' Sets the order on the source area. Records are still read sequentially with GoTop and
        ' Skip.
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        ApolloAPI.sx_Select(ctrComet)
        lrec = ApolloAPI.sx_RecCount()
        ApolloAPI.sx_GoTop()
        myprogax = New ProgressForm
        ' The loop is bounded by the record count and also stops on Eof after each Skip.
        For i = 1 To lrec
            ApolloAPI.sx_Select(ctrComet)

            Dim bCODRID As String
            Dim bDataAssenzaAC As Decimal
            Dim bCODIce As String
            Dim LIbero14 As String
            Dim LIbero13 As String
            Dim LIbero11 As String
            Dim CODRID As String

            wCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(31266)).Trim
            CODRID = ApolloAPI.sx_GetString(StringTable.GetString2(31282))
            bDataAssenzaAC = ApolloAPI.sx_GetDouble(StringTable.GetString2(28878))
            bCODIce = ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim
            lDSstudente = ApolloAPI.sx_GetString(StringTable.GetString2(31298))
            LIbero14 = ApolloAPI.sx_GetString(StringTable.GetString2(31342)).Trim
            LIbero13 = ApolloAPI.sx_GetString(StringTable.GetString2(31320))

            curtot = ApolloAPI.sx_GetDouble(StringTable.GetString2(117802))
            LIbero11 = ApolloAPI.sx_GetString(StringTable.GetString2(31530))
            ' percVal and lastwval both start at 0, so the first record skips the update. From
            ' then on the bar refreshes whenever the whole percentage changes; with lrec 50, each
            ' record adds 2.
            j = i
            If j > 1 Or lastwval <> percVal Then
                percVal = Int((j / lrec) * 100)
                If percVal = 0 Then
                    percVal = 1
                End If
                If percVal > 100 Then
                    percVal = 100
                End If
                If percVal <> lastwval Then
                    myprogax.ProgressBar.Maximum = 100
                    myprogax.ProgressBar.Value = percVal
                    myprogax.labeltop.Text = StringTable.GetString2(1301710) & wCODSTUD & StringTable.GetString2(480) & CODRID
                    myprogax.labelfondo.Text = Str(Int((myprogax.ProgressBar.Value / myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                    lastwval = percVal
                    myprogax.Show()
                    myprogax.Refresh()
                End If
            End If

            Dim trovosto As Integer = 0
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            ' The key is the code padded to 13 characters plus the whole untrimmed description.
            ' ImportRecords instead builds its key with a 3-character description.
            wnewcode = Mid(wCODSTUD & Space(13), 1, 13) & lDSstudente
            ' A key that is already present is only read. Nothing is written to the existing
            ' record.
            If ApolloAPI.sx_Seek(wnewcode) Then
                trovosto = 0

                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                Dim vCODSTUD As String

                vCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(31266)).Trim
                bCODRID = ApolloAPI.sx_GetString(StringTable.GetString2(31282))
            Else

                ' A missing key gets a blank record, filled field by field from the values read
                ' above, including the two numeric fields through PutDouble.
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_Replace(StringTable.GetString2(31266), 1024, ByteConverter.ToDefaultBytes(wCODSTUD))
                ApolloAPI.sx_Replace(StringTable.GetString2(31298), 1024, ByteConverter.ToDefaultBytes(lDSstudente))
                ApolloAPI.sx_Replace(StringTable.GetString2(31282), 1024, ByteConverter.ToDefaultBytes(CODRID))
                ApolloAPI.sx_PutDouble(StringTable.GetString2(28878), bDataAssenzaAC)
                ApolloAPI.sx_Replace(StringTable.GetString2(30308), 1024, ByteConverter.ToDefaultBytes(bCODIce))
                ApolloAPI.sx_Replace(StringTable.GetString2(31342), 1024, ByteConverter.ToDefaultBytes(LIbero14))
                ApolloAPI.sx_Replace(StringTable.GetString2(31320), 1024, ByteConverter.ToDefaultBytes(LIbero13))
                ApolloAPI.sx_PutDouble(StringTable.GetString2(117802), curtot)
                ApolloAPI.sx_Replace(StringTable.GetString2(31530), 1024, ByteConverter.ToDefaultBytes(LIbero11))
                ApolloAPI.sx_Commit()
            End If
            ApolloAPI.sx_Select(ctrComet)
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() Then
                Exit For
            End If
        Next
        myprogax.Close()

        ApolloAPI.sx_CloseAll()            '*********************** SX FINE************************
        ' RunProcess with ButtonNoneText runs after all areas are closed.
        LicenseVerifier.RunProcess(AppState.ButtonNoneText, False, False, False)
    End Function
    ''' <summary>
    ''' Refreshes existing ReportTertiaryTableArea records from the prior-period SecondaryPageCursor
    ''' data. It writes three fields plus a stamp and a description, and reports each rewrite in
    ''' dwgDGV.
    ''' </summary>
    Function RestoreClientData(ByRef dwgDGV As UC_DataGridView)
        Dim ctrComet As Integer
        Dim percVal As Integer
        Dim lTotStud As Integer
        Dim lastvv As Integer
        Dim myprogax As ProgressForm

        If MsgBox(StringTable.GetString2(1301762) & Mid(AppState.CurrencyCode, 7, 4) & StringTable.GetString2(1301860), MsgBoxStyle.OkCancel + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
            Exit Function
        End If
        ' Runs before any table here is opened, because it ends with sx_CloseAll.
        ExportDBF_delPrevele(dwgDGV)

        myprogax = New ProgressForm
        myprogax.ProgressBar.Value = 10
        myprogax.labeltop.Text = StringTable.GetString2(1301930)
        myprogax.labelfondo.Text = Str(Int((myprogax.ProgressBar.Value / myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        myprogax.Show()
        myprogax.Refresh()


        Dim annomese As String
        Dim lDScor As String
        Dim lDSstud As String
        Dim lTotRec As Integer
        Dim lastwval As Integer
        Dim wcodletto As String

        '*********************** SX INIZIO***********************
        annomese = Trim(Str(Val(AppState.ClientNote) - 1))

        If Len(annomese) = 1 Then annomese = StringTable.GetString2(1580) & annomese

        lDScor = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & annomese & StringTable.GetString2(90252)
        ' A missing prior-period file closes the form and jumps to fine. That skips sx_CloseAll
        ' and the closing RunProcess.
        If Dir(lDScor, vbArchive) = "" Then
            myprogax.Close()
            GoTo fine
        End If
        ' The destination name uses ClientNote itself, not the decremented period.
        lDSstud = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCalculateText & AppState.ClientNote & StringTable.GetString2(90252)
        Riga.FileTransfer.FileTransferModule.CopyRecordFile(lDScor, lDSstud)

        myprogax.ProgressBar.Value = 20
        myprogax.labeltop.Text = StringTable.GetString2(1301982)
        myprogax.labelfondo.Text = Str(Int((myprogax.ProgressBar.Value / myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        myprogax.Show()
        myprogax.Refresh()

        LicenseVerifier.RunProcess(AppState.ReportTargetText, False, False, False)
        LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)
        '*********************** SX INIZIO***********************

        myprogax.ProgressBar.Value = 30
        myprogax.labeltop.Text = StringTable.GetString2(1302038)
        myprogax.labelfondo.Text = Str(Int((myprogax.ProgressBar.Value / myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        myprogax.Show()
        myprogax.Refresh()

        ' Follows the same RunProcess and BatchRunner order as SyncGridRecords, which sets up
        ' SecondaryPageCursor and ReportTertiaryTableArea.
        LicenseVerifier.RunProcess(AppState.ButtonCalculateText, False, False, False)
        BatchRunner.RunSecondaryOrderPass("", True)
        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
        BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)

        lDSstud = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.WebsiteUrl & annomese & StringTable.GetString2(90252)

        ' Dir with vbArchive returns an empty string when no such file exists. The routine then
        ' closes the form and all areas before reporting.
        If Dir(lDSstud, vbArchive) = "" Then
            myprogax.Close()
            ApolloAPI.sx_CloseAll()
            MsgBox(StringTable.GetString2(265176) & Trim(lDSstud) & StringTable.GetString2(153056), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Function
        End If
        ctrComet = BatchRunner.TryOpenUniqueFile(lDSstud, "", StringTable.GetString2(396))
        If ctrComet = 0 Then
            MsgBox(StringTable.GetString2(265868) & lDSstud, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            ApolloAPI.sx_CloseAll()
            Exit Function
        End If
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))


        ' The loop reads SecondaryPageCursor and looks up each code in ReportTertiaryTableArea.
        ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
        lTotRec = ApolloAPI.sx_RecCount()
        ApolloAPI.sx_GoTop()

        lastvv = 0
        lastwval = -100
        Dim num As Integer
        For num = 1 To lTotRec
            ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
            Dim bCODCO As String
            Dim bCODCLI As String
            Dim LDSCli As String
            Dim bCODCF As String
            Dim CODMARC As String
            Dim bCODCALC As String

            bCODCO = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
            bCODCLI = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim
            LDSCli = ApolloAPI.sx_GetString(StringTable.GetString2(127542))
            CODMARC = ApolloAPI.sx_GetString(StringTable.GetString2(132070))

            bCODCF = ApolloAPI.sx_GetString(StringTable.GetString2(702594))
            bCODCALC = ApolloAPI.sx_GetString(StringTable.GetString2(1302094))
            ' There is no first-record test here, but lastwval starting at -100 lets the first
            ' pass display anyway.
            If num > lastvv + 5 Or num = 1 Then
                lastvv = num
                percVal = Int((lastvv / lTotRec) * 100)
                If percVal = 0 Then
                    percVal = 1
                End If
                If percVal > 100 Then
                    percVal = 100
                End If
                If percVal >= lastwval + 5 And lastwval < 100 Then
                    myprogax.ProgressBar.Maximum = 100
                    myprogax.ProgressBar.Value = percVal
                    myprogax.labeltop.Text = StringTable.GetString2(1302112) & bCODCO & StringTable.GetString2(480) & bCODCLI
                    myprogax.labelfondo.Text = Str(Int((myprogax.ProgressBar.Value / myprogax.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                    lastwval = percVal
                    myprogax.Show()
                    myprogax.Refresh()

                End If
            End If

            Dim carico_studente As Integer = 0
            Dim vCODSTUD As String
            Dim vCODCLI As String
            Dim vDSCLI As String
            Dim vCODCF As String
            Dim vCODMARC As String
            Dim vCODCALC As String
            Dim xrisp_calc As Integer

            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' And evaluates both sides. The Seek therefore runs and moves the tertiary cursor even
            ' when bCODCLI equals the string-table value that blocks the match.
            If ApolloAPI.sx_Seek(bCODCO) And bCODCLI <> StringTable.GetString2(127722) Then
                carico_studente = 0
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                vCODSTUD = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                vCODCLI = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim
                vDSCLI = ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                vCODMARC = ApolloAPI.sx_GetString(StringTable.GetString2(132070))
                vCODCF = ApolloAPI.sx_GetString(StringTable.GetString2(702594))
                vCODCALC = ApolloAPI.sx_GetString(StringTable.GetString2(1302094))

                ' When the codes match, three fields are written and committed here. The write
                ' block below then sets them again, together with the stamp and description.
                If vCODCLI = bCODCLI Then
                    carico_studente = 1
                    ApolloAPI.sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(CODMARC))
                    ApolloAPI.sx_Replace(StringTable.GetString2(702594), 1024, ByteConverter.ToDefaultBytes(bCODCF))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1302094), 1024, ByteConverter.ToDefaultBytes(bCODCALC))
                    ApolloAPI.sx_Commit()
                Else
                    ' The same Yes/No/Cancel box as in SyncGridRecords, mapped to 1, 0 and -1.
                    xrisp_calc = MsgBox(StringTable.GetString2(1300550) & AppState.ClientNote & StringTable.GetString2(480) & vCODSTUD & StringTable.GetString2(480) & vCODCLI & StringTable.GetString2(1300672) & annomese & StringTable.GetString2(480) & bCODCO & StringTable.GetString2(480) & bCODCLI & StringTable.GetString2(1300692) & annomese, MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, StringTable.GetString2(1720))

                    If xrisp_calc = 6 Then
                        carico_studente = 1
                    End If
                    If xrisp_calc = 7 Then
                        carico_studente = 0
                    End If
                    If xrisp_calc = 2 Then
                        carico_studente = -1
                    End If
                End If
            Else
                ' An unfound code gets 2, but only 1 leads to a write. Unlike SyncGridRecords,
                ' rows missing from the target are not added here.
                carico_studente = 2
                vDSCLI = LDSCli
            End If

            If carico_studente = 1 Then
                ' Builds an eight-character stamp from characters 1-2, 4-5 and 7-10 of
                ' CurrentDateTimeText.
                wcodletto = Mid(AppState.CurrentDateTimeText, 1, 2) &
                            Mid(AppState.CurrentDateTimeText, 4, 2) &
                            Mid(AppState.CurrentDateTimeText, 7, 4)
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(CODMARC))
                ApolloAPI.sx_Replace(StringTable.GetString2(702594), 1024, ByteConverter.ToDefaultBytes(bCODCF))
                ApolloAPI.sx_Replace(StringTable.GetString2(1302094), 1024, ByteConverter.ToDefaultBytes(bCODCALC))
                ApolloAPI.sx_Replace(StringTable.GetString2(529100), 1024, ByteConverter.ToDefaultBytes(wcodletto))
                ' vDSCLI holds the description read from the stored record, so the record keeps
                ' its own value.
                ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(vDSCLI))
                ApolloAPI.sx_Commit()

                dwgDGV.AddItem(StringTable.GetString2(1300820) & bCODCO & StringTable.GetString2(480) & bCODCLI, -1)

            End If
            ' Cancel ends the loop. The form and the areas are still closed below.
            If carico_studente = -1 Then
                num = lTotStud
                Exit For
            End If

            ' Moves the source cursor to the next record. Eof ends the loop early if the count
            ' overstates the records.
            ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof Then Exit For

        Next
        myprogax.Close()

        ApolloAPI.sx_CloseAll()            '*********************** SX FINE************************
        LicenseVerifier.RunProcess("", False, False, False)
' Target of the missing-file jump, which leaves the function with nothing open from this routine.
fine:
    End Function
    ''' <summary>
    ''' VBFixedArray(15000) gives bounds 0 to 15000, which is 15001 bytes, the same size as the
    ''' local buffer2 arrays. A structure's array is Nothing until Initialize runs ReDim, so
    ''' Initialize must be called before use.
    ''' </summary>
    Public Structure RecordBuffer
        <VBFixedArray(15000)> Public Data() As Byte
        Public Sub Initialize()
            ReDim Data(15000)
        End Sub
    End Structure
    ''' <summary>
    ''' Same 15001-byte layout as RecordBuffer. Its array likewise stays Nothing until Initialize is
    ''' called.
    ''' </summary>
    Public Structure IndexBuffer
        <VBFixedArray(15000)> Public Buffer() As Byte
        Public Sub Initialize()
            ReDim Buffer(15000)
        End Sub
    End Structure
End Module
End Namespace
