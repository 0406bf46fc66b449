' Three routines copy code fields from archive files into the working and detail tables. Each one
' first checks the year read from AppState.CurrentDateTimeText and asks the user to confirm.
' Archive names join ClientCode, ClientRegion, a middle text and the key-90252 text, and the first
' two routines choose that middle text by year. Each pass walks a source record by record, seeks
' the matching working record, then seeks the first detail record and writes onward while the
' first three characters of CODICE 1 still equal the code. The sx_ calls work on the area last
' chosen by sx_Select, so each step reselects before it reads or writes, and every confirmed run
' ends in sx_CloseAll.
Imports RalveTra.MsgBoxOverrides
Imports Apollo.ApolloAPI
Imports Data
Imports SessionState
Imports Resources2
Imports ProgressDialogs
Imports AmountTools
Imports ApolloFormatting

Namespace DatabaseUpdater
''' <summary>
''' Routines that copy code fields, and in RunPartialUpdate name fields, into the working table at
''' BatchRunner.ReportOutputTextArea and its detail table at BatchRunner.ReportTertiaryTableArea. Working
''' records are matched by the code read with key 79034. Detail records are matched by CODICE 1,
''' whose first three characters carry that code.
''' </summary>
Module DatabaseMigration
    ''' <summary>
    ''' With a = 0 the work runs in four passes, in this order. First, each working record gets a
    ''' default pair chosen by its leading character. Second, the archive at Setting103 overrides
    ''' those defaults by code. Third, detail records get the remembered defaults. Fourth, the
    ''' archive at Setting104 overrides detail records by CODICE 1. Any other value of a skips the
    ''' archives and copies each working record's pair, plus a numeric field, onto its run of detail
    ''' records. The parameter is only read, never assigned.
    ''' </summary>
    Public Sub RunFullMigration(ByRef a As Short)
        '************************************************************
        Dim cod As String
        ' Name of the archive read in the a = 0 path. Its middle text depends on the year, as
        ' traced at the ladder below.
        Dim gg2 As String

        ' DMOR, ING and GG2SW each hold one half of a default pair remembered from the first pass.
        ' They are reused when the detail pass meets the same leading character.
        Dim DMOR As String
        Dim ING As String
        Dim GG2SW As String
        '************************************************************
        Dim DMORw As String
        ' Name of the second archive, whose records are matched to detail records by the full
        ' CODICE 1 rather than by the three-character code.
        Dim NiPTmp1 As String
        '************************************************************
        Dim jjj As String
        Dim kkk As String
        ' Holds the key of the record currently being read: the code in the working-table passes
        ' and CODICE 1 in the detail passes.
        Dim wwwrecco As String
        Dim RES1 As String
        Dim RES2 As String
        Dim nome1 As String
        Dim nome2 As String
        '************************************************************
        Dim iniz As String
        Dim Cba As String
        '************************************************************
        Dim ntotum As Integer
        Dim conta As Integer
        Dim xctotal As Integer
        Dim perc As Integer
        Dim contarec As Integer

        ' The remembered defaults start empty. A leading character that never appears in the
        ' working table therefore leaves empty strings for the detail pass to write.
        DMORw = ""
        ING = ""
        nome1 = ""
        nome2 = ""
        iniz = ""
        Cba = ""
        DMOR = ""
        GG2SW = ""

        ' Characters 7 to 10 of the date text are read as a number. For example, "15/03/2010"
        ' yields 2010. Before 2004 the message is shown and no table is opened.
        If Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) >= 2004 Then
        Else
            MsgBox(StringTable.GetString2(1298796), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Only OK continues. Cancel leaves every table unopened and untouched, so the sx_CloseAll
        ' at the end is not reached either.
        If MsgBox(StringTable.GetString2(1298894), MsgBoxStyle.Question + MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then

            ' Picks the second archive's middle text by year. Before 2009 it is ReportTargetText,
            ' from 2009 to 2015 MenuOpenText, in 2016 MenuViewText, and from 2017 on
            ' MenuReportsText. In 2018, for example, the 2016 assignment is made first and then
            ' overwritten by the 2017 one.
            If Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) >= 2009 Then
                If Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) >= 2016 Then
                    NiPTmp1 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuViewText & StringTable.GetString2(90252)
                    If Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) >= 2017 Then
                        NiPTmp1 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuReportsText & StringTable.GetString2(90252)
                    End If
                Else
                    NiPTmp1 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuOpenText & StringTable.GetString2(90252)
                End If
            Else
                NiPTmp1 = AppState.ClientCode & AppState.ClientRegion & AppState.ReportTargetText & StringTable.GetString2(90252)
            End If
            '******************************************************
            BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
            ' Both tables are opened before the branch on a, so each branch can select either area
            ' straight away.
            BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
            '******************************************************
            If a = 0 Then
                ' Same year ladder for the first archive, with different texts: MenuFileText
                ' before 2009, MenuCloseText for 2009 to 2015, MenuEditText in 2016 and
                ' MenuToolsText from 2017 on.
                If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2009 Then
                    If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2016 Then
                        gg2 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuEditText & StringTable.GetString2(90252)
                        If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2017 Then
                            gg2 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuToolsText & StringTable.GetString2(90252)
                        End If
                    Else
                        gg2 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuCloseText & StringTable.GetString2(90252)
                    End If
                Else
                    gg2 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuFileText & StringTable.GetString2(90252)
                End If

                ' The returned handle is stored in Setting103, which the merge pass below passes
                ' to sx_Select to reach this archive.
                BatchRunner.Setting103 = BatchRunner.TryOpenUniqueFile(gg2, "", StringTable.GetString2(396))

                sx_Go(1)
                ' The default pass starts at the first working record in the table's current
                ' order.
                sx_Select(BatchRunner.ReportOutputTextArea)
                sx_GoTop()

                ' The record count is the denominator of the progress percent. The form is created
                ' here but is first shown only when the percent changes.
                ntotum = sx_RecCount()
                conta = 0
                xctotal = 0
                perc = 0
                Dim sbb As ProgressForm = New ProgressForm()

                Do
                    contarec = contarec + 1

                    conta = conta + 1
                    ' On the first record conta is 1 and perc equals xctotal (both 0), so nothing
                    ' is shown. From the second record on, the percent is Int(conta/ntotum*100),
                    ' clamped to 1..100, and the form is redrawn only when that value changes.
                    ' With 250 records, conta 2 gives 0.8, which becomes 0 and is clamped to 1, so
                    ' 1% is shown. Conta 3 gives 1, so there is no redraw. Conta 5 gives 2, so the
                    ' form is redrawn.
                    If conta > 1 Or (perc <> xctotal) Then
                        xctotal = Int((conta / ntotum) * 100)
                        If xctotal = 0 Then xctotal = 1
                        If xctotal > 100 Then xctotal = 100

                        If xctotal <> perc Then
                            sbb.ProgressBar.Maximum = 100
                            sbb.ProgressBar.Value = xctotal
                            sbb.labeltop.Text = StringTable.GetString2(1299030)
                            ' Because Maximum is 100, this reproduces xctotal. Str puts a leading
                            ' space before a positive number, so 37 becomes " 37" ahead of the
                            ' key-118050 text.
                            sbb.labelfondo.Text = Str(Int(sbb.ProgressBar.Value / sbb.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                            perc = xctotal
                            sbb.Show()
                            sbb.Refresh()
                        End If
                    End If

                    '*************************************************************
                    sx_Select(BatchRunner.ReportOutputTextArea)
                    ' The first character of this code selects which default pair the record gets.
                    wwwrecco = sx_GetString(StringTable.GetString2(79034)) ' matricola

                    ' Both halves start as the key-480 text, which serves as a "no match" marker.
                    ' If the leading character matches none of the four tested keys, the marker
                    ' survives and the write below is skipped.
                    jjj = StringTable.GetString2(480) : kkk = StringTable.GetString2(480)
                    ' Both fields get the same text, taken from key 1228636 from 2009 on and from
                    ' key 1299082 before. The pair is also kept in DMORw/ING for the detail pass.
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(16796) Then
                        If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2009 Then
                            jjj = StringTable.GetString2(1228636)
                            kkk = StringTable.GetString2(1228636)
                        Else
                            jjj = StringTable.GetString2(1299082)
                            kkk = StringTable.GetString2(1299082)
                        End If
                        DMORw = jjj
                        ING = kkk
                    End If
                    ' Same rule for leader key 16802, using key 1232384 or key 1230332. The pair
                    ' is remembered in nome1/nome2.
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(16802) Then
                        If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2009 Then
                            jjj = StringTable.GetString2(1232384)
                            kkk = StringTable.GetString2(1232384)
                        Else
                            jjj = StringTable.GetString2(1230332)
                            kkk = StringTable.GetString2(1230332)
                        End If
                        nome1 = jjj
                        nome2 = kkk
                    End If
                    ' Same rule for leader key 46092, using key 1234740 or key 1233992. The pair
                    ' is remembered in iniz/Cba.
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(46092) Then
                        If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2009 Then
                            jjj = StringTable.GetString2(1234740)
                            kkk = StringTable.GetString2(1234740)
                        Else
                            jjj = StringTable.GetString2(1233992)
                            kkk = StringTable.GetString2(1233992)
                        End If
                        iniz = jjj
                        Cba = kkk
                    End If
                    ' Both year branches use key 1233640, so the pair for this leader does not
                    ' depend on the year.
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(44972) Then
                        If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2009 Then
                            jjj = StringTable.GetString2(1233640)
                            kkk = StringTable.GetString2(1233640)
                        Else
                            jjj = StringTable.GetString2(1233640)
                            kkk = StringTable.GetString2(1233640)
                        End If
                        DMOR = jjj
                        GG2SW = kkk
                    End If
                    ' Writes both fields and commits only when one of the four leaders matched.
                    ' Records with any other leader keep their current values.
                    If jjj <> StringTable.GetString2(480) Then
                        sx_Select(BatchRunner.ReportOutputTextArea)
                        sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                        sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                        sx_Commit()
                    End If
                    '*************************************************************
                    sx_Skip(1)
                    ' The body runs for the current record before any end test, then the cursor
                    ' advances. The loop stops once the skip passes the last record.
                    If sx_Eof() Then Exit Do
                Loop

                ' Merge pass: each archive record overrides the defaults on the working record
                ' with the same code, and on that code's detail records.
                Do
                    '*************************************************************
                    sx_Select(BatchRunner.Setting103)
                    wwwrecco = sx_GetString(StringTable.GetString2(79034)) ' matricola

                    RES2 = sx_GetString(StringTable.GetString2(79042))

                    ' The archive's own values for the two code fields. These replace the defaults
                    ' just written.
                    jjj = sx_GetString(StringTable.GetString2(131136))
                    kkk = sx_GetString(StringTable.GetString2(131148))


                    sx_Select(BatchRunner.ReportOutputTextArea)
                    ' Only a working record found by seeking the code is updated. An archive
                    ' record with no working match still goes on to the detail step below.
                    If sx_Seek(wwwrecco) Then
                        sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                        sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                        sx_Commit()
                    End If

                    'Sostituzione Elementi della Banda
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    ' The detail seek lands on the first record whose key starts with the code.
                    ' The loop writes that record, advances, and stops at end of table or when the
                    ' first three characters of CODICE 1 differ. For code "123", records "123A"
                    ' and "123B" are written, and the loop stops at "124A". This relies on records
                    ' for one code sitting together in seek order.
                    sx_GoTop()
                    If sx_Seek(wwwrecco) Then
                        Do
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                            sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                            sx_Commit()
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_Skip(1)
                            If sx_Eof() Then Exit Do
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            RES1 = sx_GetString(StringTable.GetString2(127532)) 'CODICE 1
                            ' Only three characters are compared. A code longer than three
                            ' characters never equals them, so for such a code only the record the
                            ' seek landed on is written.
                            If wwwrecco <> Mid(RES1, 1, 3) Then Exit Do
                        Loop

                    End If
                    '*************************************************************
                    sx_Select(BatchRunner.Setting103)
                    ' Advances the archive. Its end ends the merge pass, and the archive is then
                    ' closed.
                    sx_Skip(1)
                    If sx_Eof() Then Exit Do
                Loop

                ' The archive is closed as soon as its pass ends; the detail pass below touches
                ' only ReportTertiaryTableArea.
                sx_Select(BatchRunner.Setting103)
                sx_Close()

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' The detail pass walks by record number from 1 with sx_Go, not in seek order, so
                ' every detail record is visited once. Going past the last record sets end of
                ' table and ends the loop.
                Dim contypates As Integer = 1
                sx_Go(contypates)
                Do
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    If sx_Eof() Then Exit Do
                    ' The leading character of CODICE 1 picks the pair remembered from the working
                    ' pass for that same character.
                    wwwrecco = sx_GetString(StringTable.GetString2(127532)) 'CODICE 1
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(16796) Then
                        jjj = DMORw
                        kkk = ING
                    End If
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(16802) Then
                        jjj = nome1
                        kkk = nome2
                    End If
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(46092) Then
                        jjj = iniz
                        kkk = Cba
                    End If
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(44972) Then
                        jjj = DMOR
                        kkk = GG2SW
                    End If
                    ' Writes only when the leading character reads as a number from 1 to 4 under
                    ' Val. "3AB" gives 3 and is written, while "X12" gives 0 and is left
                    ' unchanged.
                    If (Val(Mid(wwwrecco, 1, 1)) >= 1 And Val(Mid(wwwrecco, 1, 1)) <= 4) Then
                        sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                        sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                        sx_Commit()
                    End If

                    ' The next record number. The loop reselects and jumps to it, and the end test
                    ' at the top of the loop catches the move past the last record.
                    contypates = contypates + 1

                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    sx_Go(contypates)
                Loop
                '********************************************************************************
                BatchRunner.Setting104 = BatchRunner.TryOpenUniqueFile(NiPTmp1, "", StringTable.GetString2(396))
                contypates = 1
                sx_Select(BatchRunner.Setting104)
                sx_Go(contypates)
                ' The counters are reset and the same form is reused, so the bar restarts from
                ' this archive's own count.
                ntotum = sx_RecCount()
                conta = 0
                xctotal = 0
                perc = 0
                Do
                    contarec = contarec + 1
                    conta = conta + 1
                    If conta > 1 Or (perc <> xctotal) Then
                        xctotal = Int((conta / ntotum) * 100)
                        If xctotal = 0 Then xctotal = 1
                        If xctotal > 100 Then xctotal = 100
                        If xctotal <> perc Then
                            sbb.ProgressBar.Maximum = 100
                            sbb.ProgressBar.Value = xctotal
                            sbb.labeltop.Text = StringTable.GetString2(1299030)
                            sbb.labelfondo.Text = Str(Int(sbb.ProgressBar.Value / sbb.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                            perc = xctotal
                            sbb.Show()
                            sbb.Refresh()
                        End If
                    End If
                    '*************************************************************
                    sx_Select(BatchRunner.Setting104)
                    ' This archive carries the full CODICE 1, so each of its records matches at
                    ' most one detail record.
                    wwwrecco = sx_GetString(StringTable.GetString2(127532))
                    RES2 = sx_GetString(StringTable.GetString2(44606))
                    jjj = sx_GetString(StringTable.GetString2(131136))
                    kkk = sx_GetString(StringTable.GetString2(131148))

                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    sx_GoTop()
                    ' Only the single detail record the seek lands on is written. There is no run
                    ' over following records here.
                    If sx_Seek(wwwrecco) Then
                        sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                        sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                        sx_Commit()
                    End If
                    contypates = contypates + 1
                    sx_Select(BatchRunner.Setting104)
                    ' Moves by record number. The end test after sx_Go ends the pass once the
                    ' number passes the last record.
                    sx_Go(contypates)
                    If sx_Eof() Then Exit Do
                Loop

                ' The form is closed here. Setting104 is left open for the sx_CloseAll call at the
                ' end of the routine.
                sbb.Close()
            Else
                gg2 = AppState.ReportOutputText & StringTable.GetString2(90252)

                ' Without an archive, the working table itself is the source, walked from its
                ' first record.
                sx_Select(BatchRunner.ReportOutputTextArea)
                sx_GoTop()

                ntotum = sx_RecCount()
                conta = 0
                xctotal = 0
                perc = 0
                Dim sbb As ProgressForm = New ProgressForm()

                Do
                    contarec = contarec + 1
                    conta = conta + 1
                    If conta > 1 Or (perc <> xctotal) Then
                        xctotal = Int((conta / ntotum) * 100)
                        If xctotal = 0 Then xctotal = 1
                        If xctotal > 100 Then xctotal = 100

                        If xctotal <> perc Then
                            sbb.ProgressBar.Maximum = 100
                            sbb.ProgressBar.Value = xctotal
                            sbb.labeltop.Text = StringTable.GetString2(1299030)
                            sbb.labelfondo.Text = Str(Int(sbb.ProgressBar.Value / sbb.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                            perc = xctotal
                            sbb.Show()
                            sbb.Refresh()
                        End If
                    End If
                    '*************************************************************
                    sx_Select(BatchRunner.ReportOutputTextArea)
                    wwwrecco = sx_GetString(StringTable.GetString2(79034)) ' matricola
                    RES2 = sx_GetString(StringTable.GetString2(79042))
                    jjj = sx_GetString(StringTable.GetString2(131136))
                    kkk = sx_GetString(StringTable.GetString2(131148))
                    ' The numeric field 637460 of the working record is kept as text in cod. It is
                    ' written with sx_PutDouble into field 127614 on every detail record of the
                    ' code's run.
                    cod = CStr(sx_GetDouble(StringTable.GetString2(637460)))
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    ' Here the seek result is checked through sx_Found, not through the return
                    ' value of sx_Seek. The run logic that follows is the same as in the archive
                    ' path.
                    sx_Seek(wwwrecco)
                    If sx_Found() Then
                        Do
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                            sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                            sx_PutDouble(StringTable.GetString2(127614), cod)
                            sx_Commit()
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_Skip(1)
                            If sx_Eof() Then Exit Do
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            RES1 = sx_GetString(StringTable.GetString2(127532)) 'CODICE 1
                            If wwwrecco <> Mid(RES1, 1, 3) Then Exit Do
                        Loop
                    End If
                    sx_Select(BatchRunner.ReportOutputTextArea)
                    sx_Skip(1)
                    If sx_Eof() Then Exit Do
                Loop
                sx_Select(BatchRunner.ReportOutputTextArea)
                ' Closes the working table and the form. sx_CloseAll below then releases whatever
                ' either branch left open.
                sx_Close()
                sbb.Close()
            End If

            sx_CloseAll()
        End If
    End Sub

    ''' <summary>
    ''' Same four-step shape as RunFullMigration but with a different field pair, keys 254324 and
    ''' 254346. Opening the archive is retried until it succeeds. An archive value reaches a working
    ''' record only when the key-79050 fields agree. Detail defaults fill only records where a field
    ''' is blank.
    ''' </summary>
    Public Sub RunIncrementalUpdate(ByRef a As Short)
        '************************************************************
        Dim cod As String
        Dim cod1 As String
        '************************************************************
        Dim gg2 As String

        ' DMOR/GG2SW hold the pair for leader key 16796, and ING/GG2WN the pair for leader key
        ' 16802. A record led by key 45954 sets all four.
        Dim DMOR As String
        Dim ING As String

        Dim GG2SW As String
        Dim GG2WN As String
        '************************************************************
        Dim NiPTmp1 As String
        '************************************************************
        Dim jjj As String
        Dim kkk As String
        Dim wwwrecco As String
        Dim RES1 As String
        Dim RES2 As String
        Dim nome1 As String
        '************************************************************
        Dim ntotum As Integer
        Dim conta As Integer
        Dim xctotal As Integer
        Dim perc As Integer
        Dim contarec As Integer

        ' Starting empty means a leader never seen in the working pass gives blank strings in the
        ' detail fill.
        DMOR = ""
        ING = ""
        GG2SW = ""
        GG2WN = ""
        '************************************************************
        If Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) >= 2009 Or AppState.IsSerialized Then
        Else
            MsgBox(StringTable.GetString2(1299102), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        If MsgBox(StringTable.GetString2(1299200), MsgBoxStyle.Question + MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then

            If Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) >= 2016 Then
                NiPTmp1 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuViewText & StringTable.GetString2(90252)
                If Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) >= 2017 Then
                    NiPTmp1 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuReportsText & StringTable.GetString2(90252)
                End If
            Else
                NiPTmp1 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuOpenText & StringTable.GetString2(90252)
            End If
            ' Both tables are opened before the branch on a, as in RunFullMigration.
            BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
            BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
            '******************************************************
            If a = 0 Then
                ' First archive name by year: MenuCloseText before 2016, MenuEditText in 2016 and
                ' MenuToolsText from 2017 on.
                If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2016 Then
                    gg2 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuEditText & StringTable.GetString2(90252)
                    If Val(Mid(AppState.CurrentDateTimeText, 7, 4)) >= 2017 Then
                        gg2 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuToolsText & StringTable.GetString2(90252)
                    End If
                Else
                    gg2 = AppState.ClientCode & AppState.ClientRegion & AppState.MenuCloseText & StringTable.GetString2(90252)
                End If

                ' Keeps trying until the open returns a nonzero handle. OkCancel (1) Or YesNo (4)
                ' gives button style 5, which is Retry and Cancel, so Retry loops back and tries
                ' again. Cancel closes every area and calls AppHelpers.ExitApplication.
                Do
                    BatchRunner.Setting103 = BatchRunner.TryOpenUniqueFile(gg2, "", StringTable.GetString2(396))
                    If BatchRunner.Setting103 <> 0 Then Exit Do

                    'Stampa messaggio bloccante
                    If MsgBox(StringTable.GetString2(265868) & gg2, MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, StringTable.GetString2(314510)) = vbCancel Then
                        sx_CloseAll()
                        AppHelpers.ExitApplication(False, "")
                    End If
                Loop
                sx_Go(1)
                sx_Select(BatchRunner.ReportOutputTextArea)
                sx_GoTop()

                ' Same progress throttle as in RunFullMigration: nothing is shown on the first
                ' record, and the form is redrawn only when the whole percent changes.
                ntotum = sx_RecCount()
                conta = 0
                xctotal = 0
                perc = 0
                Dim sbb As ProgressForm = New ProgressForm()

                Do
                    contarec = contarec + 1
                    conta = conta + 1
                    If conta > 1 Or (perc <> xctotal) Then
                        xctotal = Int((conta / ntotum) * 100)
                        If xctotal = 0 Then xctotal = 1
                        If xctotal > 100 Then xctotal = 100

                        If xctotal <> perc Then
                            sbb.ProgressBar.Maximum = 100
                            sbb.ProgressBar.Value = xctotal
                            sbb.labeltop.Text = StringTable.GetString2(1299030)
                            sbb.labelfondo.Text = Str(Int(sbb.ProgressBar.Value / sbb.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                            perc = xctotal
                            sbb.Show()
                            sbb.Refresh()
                        End If
                    End If
                    '*************************************************************
                    sx_Select(BatchRunner.ReportOutputTextArea)
                    wwwrecco = sx_GetString(StringTable.GetString2(79034)) 'matricola

                    ' The key-480 marker again means "no matching leader", which skips the write
                    ' below.
                    jjj = StringTable.GetString2(480) : kkk = StringTable.GetString2(480)
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(16796) Then
                        jjj = StringTable.GetString2(1239288)
                        kkk = StringTable.GetString2(1239288)
                        DMOR = jjj
                        GG2SW = kkk
                    End If
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(16802) Then
                        jjj = StringTable.GetString2(1239884)
                        kkk = StringTable.GetString2(1239884)
                        ING = jjj
                        GG2WN = kkk
                    End If
                    ' Unlike the other two leaders, this one uses two different texts: key 1238056
                    ' for the first field and key 1238364 for the second. It also overwrites both
                    ' remembered pairs. A record with this leader that follows a record led by key
                    ' 16796 therefore leaves DMOR/GG2SW holding this pair, so whichever leader
                    ' comes last wins.
                    If Mid(wwwrecco, 1, 1) = StringTable.GetString2(45954) Then
                        jjj = StringTable.GetString2(1238056)
                        kkk = StringTable.GetString2(1238364)
                        ING = jjj
                        GG2WN = kkk
                        DMOR = jjj
                        GG2SW = kkk
                    End If
                    ' Writes only for the three tested leaders. Other records keep their values in
                    ' fields 254324/254346.
                    If jjj <> StringTable.GetString2(480) Then
                        sx_Select(BatchRunner.ReportOutputTextArea)
                        sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(jjj))
                        sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(kkk))
                        sx_Commit()
                    End If

                    '*************************************************************
                    sx_Skip(1)
                    If sx_Eof() Then Exit Do
                Loop

                ' The merge pass starts from the archive's first record.
                sx_Select(BatchRunner.Setting103)
                sx_GoTop()

                Do
                    sx_Select(BatchRunner.Setting103)
                    wwwrecco = sx_GetString(StringTable.GetString2(79034)) ' matricola

                    RES1 = sx_GetString(StringTable.GetString2(79042))
                    ' The archive's key-79050 value, checked against the working record before its
                    ' values are allowed in.
                    RES2 = sx_GetString(StringTable.GetString2(79050))
                    jjj = sx_GetString(StringTable.GetString2(254324))
                    kkk = sx_GetString(StringTable.GetString2(254346))


                    sx_Select(BatchRunner.ReportOutputTextArea)
                    ' If the working record is found and its key-79050 field matches, the archive
                    ' pair is written to it. If the field differs, jjj/kkk are replaced by the
                    ' working record's current pair, so its detail run gets that pair instead. If
                    ' no working record is found, the archive pair goes to the detail records
                    ' unchanged.
                    If (sx_Seek(wwwrecco)) Then
                        nome1 = sx_GetString(StringTable.GetString2(79050))
                        If nome1 = RES2 Then
                            sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(jjj))
                            sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(kkk))
                            sx_Commit()
                        Else
                            jjj = sx_GetString(StringTable.GetString2(254324))
                            kkk = sx_GetString(StringTable.GetString2(254346))
                        End If
                    End If
                    '*************************************************************
                    'Sostituzione Elementi della Banda
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    sx_GoTop()
                    ' Same contiguous detail run as in RunFullMigration: from the first seek match
                    ' onward, while the first three characters of CODICE 1 equal the code.
                    If sx_Seek(wwwrecco) Then
                        Do
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(jjj))
                            sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(kkk))
                            sx_Commit()
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_Skip(1)
                            If sx_Eof() Then Exit Do
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            cod1 = sx_GetString(StringTable.GetString2(127532)) 'CODICE 1
                            If wwwrecco <> Mid(cod1, 1, 3) Then Exit Do
                        Loop
                    End If
                    '*************************************************************
                    sx_Select(BatchRunner.Setting103)
                    sx_Skip(1)
                    If sx_Eof() Then Exit Do
                Loop

                sx_Select(BatchRunner.Setting103)
                ' The archive is no longer needed once the merge ends. The detail fill reads only
                ' the detail table.
                sx_Close()

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' Walks the detail table by record number starting at 1, moving before the end
                ' test, so an empty table ends on the first pass.
                Dim contypates As Integer = 1
                Do
                    sx_Select(BatchRunner.ReportTertiaryTableArea)

                    sx_Go(contypates)
                    If sx_Eof() Then Exit Do
                    wwwrecco = sx_GetString(StringTable.GetString2(127532)) 'CODICE 1
                    jjj = sx_GetString(StringTable.GetString2(254324))
                    kkk = sx_GetString(StringTable.GetString2(254346))

                    ' Only records where either field is blank after Trim are filled. Records
                    ' already given values by the merge pass keep them, which is why this pass
                    ' runs after the merge.
                    If (Trim(jjj) = "" Or Trim(kkk) = "") Then

                        If Mid(wwwrecco, 1, 1) = StringTable.GetString2(16796) Then
                            jjj = DMOR
                            kkk = GG2SW
                        End If
                        If Mid(wwwrecco, 1, 1) = StringTable.GetString2(16802) Then
                            jjj = ING
                            kkk = GG2WN
                        End If
                        ' A record led by key 45954 takes the same ING/GG2WN pair as one led by
                        ' key 16802.
                        If Mid(wwwrecco, 1, 1) = StringTable.GetString2(45954) Then
                            jjj = ING
                            kkk = GG2WN
                        End If

                        ' The write needs a leading character that reads as 1 or 2 under Val, or
                        ' one equal to the key-45954 character. For example, "2XY" is written and
                        ' "7XY" is not.
                        If (Val(Mid(wwwrecco, 1, 1)) >= 1 And Val(Mid(wwwrecco, 1, 1)) <= 2) Or (Mid(wwwrecco, 1, 1) = StringTable.GetString2(45954)) Then

                            sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(jjj))
                            sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(kkk))
                            sx_Commit()
                        End If
                    End If

                    contypates = contypates + 1
                Loop
                ' The form is closed here. Both tables stay open until the sx_CloseAll at the end
                ' of the routine.
                sbb.Close()
            Else
                gg2 = AppState.ReportOutputText & StringTable.GetString2(90252)

                ' As in RunFullMigration's second branch, the working table is the only source and
                ' is walked from its first record.
                sx_Select(BatchRunner.ReportOutputTextArea)
                sx_GoTop()

                ntotum = sx_RecCount()
                conta = 0
                xctotal = 0
                perc = 0
                Dim sbb As ProgressForm = New ProgressForm()

                Do
                    contarec = contarec + 1
                    conta = conta + 1
                    If conta > 1 Or (perc <> xctotal) Then
                        xctotal = Int((conta / ntotum) * 100)
                        If xctotal = 0 Then xctotal = 1
                        If xctotal > 100 Then xctotal = 100

                        If xctotal <> perc Then
                            sbb.ProgressBar.Maximum = 100
                            sbb.ProgressBar.Value = xctotal
                            sbb.labeltop.Text = StringTable.GetString2(1299030)
                            sbb.labelfondo.Text = Str(Int(sbb.ProgressBar.Value / sbb.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                            perc = xctotal
                            sbb.Show()
                            sbb.Refresh()
                        End If
                    End If
                    '*************************************************************
                    sx_Select(BatchRunner.ReportOutputTextArea)
                    wwwrecco = sx_GetString(StringTable.GetString2(79034)) 'matricola
                    RES1 = sx_GetString(StringTable.GetString2(79042))
                    jjj = sx_GetString(StringTable.GetString2(254324))
                    kkk = sx_GetString(StringTable.GetString2(254346))
                    ' The key-637460 number is carried as text in cod and written into field
                    ' 127614 of each detail record in the run.
                    cod = CStr(sx_GetDouble(StringTable.GetString2(637460)))
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    ' A missed seek skips the detail step. The working cursor still advances.
                    sx_Seek(wwwrecco)
                    If sx_Found() Then
                        Do
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(jjj))
                            sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(kkk))
                            sx_PutDouble(StringTable.GetString2(127614), cod)
                            sx_Commit()
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_Skip(1)
                            If sx_Eof() Then Exit Do
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            cod1 = sx_GetString(StringTable.GetString2(127532)) 'CODICE 1
                            If wwwrecco <> Mid(cod1, 1, 3) Then Exit Do
                        Loop
                    End If
                    sx_Select(BatchRunner.ReportOutputTextArea)
                    sx_Skip(1)
                    If sx_Eof() Then Exit Do
                Loop
                sx_Select(BatchRunner.ReportOutputTextArea)
                ' Closes the working table and the form. sx_CloseAll then releases the detail
                ' table.
                sx_Close()
                sbb.Close()
            End If

            sx_CloseAll()
        End If
    End Sub

    ''' <summary>
    ''' No year ladder here. Both archive names use the key-254760 text, and each archive record
    ''' carries two extra fields, keys 151282 and 151304, copied alongside the code pair. The first
    ''' archive is matched by code against working and detail records. The second is matched by full
    ''' CODICE 1 against single detail records.
    ''' </summary>
    Public Sub RunPartialUpdate(ByRef a As Short)
        '************************************************************
        Dim cod As String
        '************************************************************
        Dim gg2 As String
        Dim NiPTmp1 As String
        '************************************************************
        Dim jjj As String
        Dim kkk As String
        Dim wwwrecco As String
        Dim RES2 As String
        Dim nome1 As String
        Dim nome2 As String
        '************************************************************
        Dim contarec As Integer

        '************************************************************
        If Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) >= 2004 Then
        Else
            ' Reached when the year is before 2004, the same gate and message as RunFullMigration.
            MsgBox(StringTable.GetString2(1298796), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' OK continues. Cancel returns with no table opened.
        If MsgBox(StringTable.GetString2(1299338), MsgBoxStyle.Question + MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
            '******************************************************
            BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
            BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
            '******************************************************
            gg2 = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonNoText & StringTable.GetString2(90252)
            ' The two names share the same prefix and differ only in the middle text: ButtonNoText
            ' for the first archive and ButtonApplyText for the second.
            NiPTmp1 = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(254760) & AppState.ButtonApplyText & StringTable.GetString2(90252)

            ' Each archive is opened with its own third argument, key 1299450 or key 1299460. The
            ' handles go to Setting103 and Setting104 for the two passes below.
            BatchRunner.Setting103 = BatchRunner.TryOpenUniqueFile(gg2, "", StringTable.GetString2(1299450))
            BatchRunner.Setting104 = BatchRunner.TryOpenUniqueFile(NiPTmp1, "", StringTable.GetString2(1299460))

            Dim ntotum As Integer
            Dim conta As Integer
            Dim xctotal As Integer
            Dim perc As Integer

            conta = 0
            xctotal = 0
            perc = 0
            sx_Select(BatchRunner.Setting103)
            ' The first archive's record count drives the percent. The walk starts at its first
            ' record.
            ntotum = sx_RecCount()
            sx_GoTop()

            Dim wb As ProgressForm = New ProgressForm()

            ' Same progress throttle as the other routines: the first record shows nothing, and
            ' the form is redrawn only when the whole percent changes.
            Do
                contarec = contarec + 1
                conta = conta + 1
                If conta > 1 Or (perc <> xctotal) Then
                    xctotal = Int((conta / ntotum) * 100)
                    If xctotal = 0 Then xctotal = 1
                    If xctotal > 100 Then xctotal = 100

                    If xctotal <> perc Then
                        wb.ProgressBar.Maximum = 100
                        wb.ProgressBar.Value = xctotal
                        wb.labeltop.Text = StringTable.GetString2(1299030)
                        wb.labelfondo.Text = Str(Int(wb.ProgressBar.Value / wb.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                        perc = xctotal

                        wb.Show()
                        wb.Refresh()
                    End If
                End If

                '*************************************************************
                sx_Select(BatchRunner.Setting103)
                wwwrecco = sx_GetString(StringTable.GetString2(79034)) 'matricola
                RES2 = sx_GetString(StringTable.GetString2(79042))
                jjj = sx_GetString(StringTable.GetString2(131136))
                kkk = sx_GetString(StringTable.GetString2(131148))
                ' The two extra fields travel with the code pair, so all four are written together
                ' to every matching record.
                nome1 = sx_GetString(StringTable.GetString2(151282))
                nome2 = sx_GetString(StringTable.GetString2(151304))

                sx_Select(BatchRunner.ReportOutputTextArea)
                ' A working record found by code gets all four fields in one commit.
                If (sx_Seek(wwwrecco)) Then
                    sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                    sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                    sx_Replace(StringTable.GetString2(151282), 1024, ByteConverter.ToDefaultBytes(nome1))
                    sx_Replace(StringTable.GetString2(151304), 1024, ByteConverter.ToDefaultBytes(nome2))
                    sx_Commit()
                End If
                'Sostituzione Elementi della Banda
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' The detail run starts at the first seek match and continues while the first
                ' three characters of CODICE 1 equal the code, writing all four fields to each
                ' record.
                If sx_Seek(wwwrecco) Then
                    Do
                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                        sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                        sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                        sx_Replace(StringTable.GetString2(151282), 1024, ByteConverter.ToDefaultBytes(nome1))
                        sx_Replace(StringTable.GetString2(151304), 1024, ByteConverter.ToDefaultBytes(nome2))
                        sx_Commit()
                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                        sx_Skip(1)
                        If sx_Eof() Then Exit Do
                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                        cod = sx_GetString(StringTable.GetString2(127532)) 'CODICE 1
                        If wwwrecco <> Mid(cod, 1, 3) Then
                            Exit Do
                        End If
                    Loop
                End If
                '*************************************************************
                sx_Select(BatchRunner.Setting103)
                ' Advancing past the last archive record ends the first pass.
                sx_Skip(1)
                If sx_Eof() Then Exit Do
            Loop


            '********************************************************************************
            sx_Select(BatchRunner.Setting104)
            ' The counters are reset for the second archive, and the same form restarts from this
            ' archive's count.
            ntotum = sx_RecCount()
            conta = 0
            xctotal = 0
            perc = 0
            sx_GoTop()
            Do
                contarec = contarec + 1
                conta = conta + 1
                If conta > 1 Or (perc <> xctotal) Then
                    xctotal = Int((conta / ntotum) * 100)
                    If xctotal = 0 Then xctotal = 1
                    If xctotal > 100 Then xctotal = 100

                    If xctotal <> perc Then
                        wb.ProgressBar.Maximum = 100
                        wb.ProgressBar.Value = xctotal
                        wb.labeltop.Text = StringTable.GetString2(1299030)
                        wb.labelfondo.Text = Str(Int(wb.ProgressBar.Value / wb.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                        perc = xctotal
                        wb.Show()
                        wb.Refresh()
                    End If
                End If

                sx_Select(BatchRunner.Setting104)
                ' This archive is keyed by full CODICE 1, so each record updates at most the one
                ' detail record the seek finds.
                wwwrecco = sx_GetString(StringTable.GetString2(127532)) 'CODICE 1
                RES2 = sx_GetString(StringTable.GetString2(44606))
                jjj = sx_GetString(StringTable.GetString2(131136))
                kkk = sx_GetString(StringTable.GetString2(131148))
                nome1 = sx_GetString(StringTable.GetString2(151282))
                nome2 = sx_GetString(StringTable.GetString2(151304))

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' Only the record the seek lands on is written, with no run over following
                ' records.
                If sx_Seek(wwwrecco) Then
                    sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(jjj))
                    sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(kkk))
                    sx_Replace(StringTable.GetString2(151282), 1024, ByteConverter.ToDefaultBytes(nome1))
                    sx_Replace(StringTable.GetString2(151304), 1024, ByteConverter.ToDefaultBytes(nome2))
                    sx_Commit()
                End If
                sx_Select(BatchRunner.Setting104)
                sx_Skip(1)
                ' The end of the second archive ends the routine's work.
                If sx_Eof() Then Exit Do
            Loop

            wb.Close()

            ' Closes both archives and both tables together. Neither pass closed its archive on
            ' its own.
            sx_CloseAll()
        End If
    End Sub

End Module
End Namespace
