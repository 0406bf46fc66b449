' Runs a versioned database migration and repair pass. RunMigration reads a mode value from record
' 1 and a stored version from record 4 of one table, and may restore a configuration file from a
' backup. When the application name differs from that stored version, it calls a fixed series of
' repair routines. Each routine returns True when it changed something. If any did, RunMigration
' closes every work area and runs an external process, then stamps the application name into
' record 4 so the next start skips the pass. CreateUpdateScripts and ApplyDatabasePatch are two of
' those routines: one copies backup files over live ones, the other rebuilds two tables through
' temporary copies.
Imports QuickMastro
Namespace DatabaseRepair
Partial Module DatabaseMaintenance

    Function RunMigration() As Boolean

        ' With this handler, a failing statement shows a message and execution resumes at the next
        ' statement, so one broken repair step does not stop the steps after it.
        On Error GoTo error_handler
        Dim b_EXIT As Boolean = False

        Dim bok_azi_perfin As Boolean = False
        Dim bok_fat_perfin As Boolean = False
        Dim bok_clifo_perfin As Boolean = False

        Dim bok_prodotti_perfin As Boolean = False
        Dim bok_st_articoli_perfin As Boolean = False
        Dim bok_promo As Boolean = False
        Dim bok_promo_fo As Boolean = False

        Dim bok_stock As Boolean = False
        Dim bok_riep_ord As Boolean = False
        Dim bok_riep_mfat As Boolean = False

        Dim bok_magazzini As Boolean = False
        Dim bk_check_distinta As Boolean = False
        Dim bk_st_movcon As Boolean = False
        Dim bok_tab_cassa As Object
        Dim bok_tab_clpfo As Boolean = False
        Dim bok_tab_prPrz As Boolean = False
        Dim bok_st_indici As Boolean = False
        Dim bok_st_prO As Boolean = False
        Dim bok_st_numdoc As Boolean = False
        Dim bok_tab_cmotriv As Boolean = False
        Dim bok_export As Object
        Dim bok_tab_linee As Object
        Dim bok_conti_scar As Boolean = False

        Dim bok_tab_aziende As Boolean = False
        Dim bok_tab_lim_stam As Boolean = False
        Dim bok_doc_commAdd As Boolean = False
        Dim bok_soc_corrAdd As Boolean = False
        Dim bok_aziende_adds As Boolean = False
        Dim bok_tab_newsletter As Boolean = False
        Dim bok_tab_utemailAdd As Boolean = False
        Dim bok_lotti_prod As Boolean = False

        ' The reads below rely on this call leaving a table current, so it must come before sx_Go.
        Data.BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        ' Val turns a non-numeric value into 0, so only a stored number such as "7" or "6" enables
        ' the mode-specific repairs further down.
        SessionState.AppState.CacheMinutes = CInt(Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364))))
        Apollo.ApolloAPI.sx_Go(4)
        ' The version is read from record 4 of the same table and closed before any repair opens
        ' other tables.
        DatabaseVersion = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(695052))
        Apollo.ApolloAPI.sx_Close()

        ' _currentStep is the only progress marker the error message reports. Several calls share
        ' one number, so it identifies a group of calls rather than a single call.
        _currentStep = 1
        ' Val compares the text numerically, so "12.63" gives 12.63 and qualifies, while "12.80"
        ' does not.
        If Val(DatabaseVersion) < 12.8 Then
            Dim percorso_config_bak As String = SessionState.AppState.ReportTextColumn
            Dim li_number_log_vers As String = SessionState.AppState.FormInfoText

            ' Later thresholds overwrite earlier ones, so the highest one reached wins. For
            ' example, ArchiveKey "16" passes the checks for 9, 14 and 16 but not 17, which leaves
            ' MenuFileText.
            If Val(SessionState.AppState.ArchiveKey) >= 9 Then
                li_number_log_vers = SessionState.AppState.MenuPrintText
                If Val(SessionState.AppState.ArchiveKey) >= 14 Then
                    li_number_log_vers = SessionState.AppState.MenuImportText
                End If
                If Val(SessionState.AppState.ArchiveKey) >= 16 Then
                    li_number_log_vers = SessionState.AppState.MenuFileText
                End If
                If Val(SessionState.AppState.ArchiveKey) >= 17 Then
                    li_number_log_vers = SessionState.AppState.ButtonOkText
                End If
            End If
            ' The backup path is the client code, the region, the version-dependent text and a
            ' fixed suffix, concatenated with no separator added here.
            Dim li_path_ini_bak As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & li_number_log_vers & Resources2.StringTable.GetString2(90252)
            FileUtilities.FileReplacer.ReplaceFile(li_path_ini_bak, percorso_config_bak, Resources2.StringTable.GetString2(70))
        End If

        Dim li_year_agg As Integer = 2000 + Val(SessionState.AppState.ArchiveKey)
        ' This is the gate for the whole migration. The closing write stores AppName in the field
        ' that DatabaseVersion is read from, so after a completed run the trimmed values match and
        ' nothing below runs again.
        If Trim(Activation.LicenseChecks.AppName) <> Trim(DatabaseVersion) Then

            _currentStep = 2
            ' Each routine's Boolean result only feeds the combined check before the external
            ' process runs. The results do not change which later routines are called.
            bok_azi_perfin = MigrateLegacyRecords()
            _currentStep = 3
            bok_fat_perfin = RepairPaymentTable()

            _currentStep = 4
            bok_tab_aziende = RepairPairedTables()
            _currentStep = 5
            bok_tab_lim_stam = ApplyDatabasePatch()

            bok_tab_utemailAdd = SyncTempFiles()

            bok_doc_commAdd = TrimTextFields()
            bok_soc_corrAdd = ConvertTableCharset()

            bok_prodotti_perfin = PatchLegacyRecords(DatabaseVersion)
            bok_aziende_adds = CreateUpdateScripts()
            bok_tab_newsletter = RepairShortFieldTable()

            ' Mode 6 or 7 adds the steps 6 to 15 group. Every other mode goes straight to the
            ' three narrow-field repairs.
            If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then

                _currentStep = 6
                EnsureDirectoryExists()
                _currentStep = 7
                bok_stock = RepairTableFour()
                _currentStep = 8
                bok_riep_ord = RepairTableThree()
                _currentStep = 9
                bok_riep_mfat = RepairSummaryTable()

                _currentStep = 10
                bok_magazzini = RepairArchiveTable()
                _currentStep = 11
                bk_check_distinta = RepairAuditTable()
                bok_st_prO = RepairTableOne()
                _currentStep = 12
                bk_st_movcon = RepairTableTwo()
                _currentStep = 13
                bok_tab_prPrz = RepairIndexTable()
                bok_tab_clpfo = RepairSecondaryTable()
                bok_st_indici = RepairLedgerTable()

                bok_st_numdoc = ReimportSmallTable()
                bok_tab_cmotriv = RepairReasonTable()

                _currentStep = 14
                bok_conti_scar = CopyTemplateFile()

                bok_lotti_prod = ExportMatchingRows()

                _currentStep = 15
            End If

            ' These three results are stored in Object variables, so the combined Or below
            ' evaluates them at run time together with the Boolean flags.
            _currentStep = 16
            bok_export = RepairNarrowFieldTable()
            _currentStep = 17
            bok_tab_linee = RepairNarrowFieldsOnly()
            _currentStep = 18
            bok_tab_cassa = RepairNarrowFieldsByFlag()


            _currentStep = 19
            ' Plain Or evaluates every flag. Any single True closes all open areas before the
            ' external process starts, so no table stays open while it runs.
            If bok_azi_perfin Or bok_fat_perfin Or bok_tab_aziende Or bok_tab_lim_stam Or bok_tab_utemailAdd Or bok_doc_commAdd Or bok_soc_corrAdd _
                Or bok_stock Or bok_riep_ord Or bok_riep_mfat Or bok_magazzini Or bk_check_distinta Or bok_st_prO Or bk_st_movcon Or bok_tab_prPrz Or bok_tab_clpfo Or bok_st_indici Or bok_st_numdoc _
                Or bok_tab_cmotriv Or bok_conti_scar Or bok_lotti_prod _
                Or bok_export Or bok_tab_linee Or bok_tab_cassa Or bok_prodotti_perfin Or bok_aziende_adds Or bok_tab_newsletter Then
                Apollo.ApolloAPI.sx_CloseAll()
                Connections.LicenseVerifier.RunProcess("", False, False, False)
            End If


            _currentStep = 20
            ' Reopens the settings table to record that the migration has run. If the open fails,
            ' the version is not stamped and the next start repeats the migration.
            If Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True) = True Then
                Dim record_cnt As Integer = Apollo.ApolloAPI.sx_RecCount()
                ' Pads the table to ten records so that sx_Go(4) lands on a real record. For
                ' example, with 3 records the loop appends records 4 through 10, seven blank rows
                ' in all.
                If record_cnt < 10 Then
                    For i As Integer = record_cnt + 1 To 10
                        Apollo.ApolloAPI.sx_AppendBlank()
                    Next
                End If

                Apollo.ApolloAPI.sx_Go(4)
                ' Writes AppName into the field that DatabaseVersion was read from, and commits
                ' before closing so the stamp persists.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(695052), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Activation.LicenseChecks.AppName))
                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Close()
            End If

            _currentStep = 21
        End If

        Exit Function
' Shows the error text, the exception message and the current step number. Resume Next then
' returns to the statement after the one that failed.
error_handler:
        MsgBoxOverrides.MsgBox(Err.Description & Resources2.StringTable.GetString2(1866) & Err.GetException().Message & Resources2.StringTable.GetString2(1866) & _currentStep.ToString, vbExclamation, Resources2.StringTable.GetString2(1172224))
        Resume Next

    End Function


    ''' <summary>
    ''' Copies two backup files into the live paths held in ReportSortText and ReportTextColumn. It
    ''' returns True whenever the stored version is below 12.63, whichever branch runs.
    ''' </summary>
    Function CreateUpdateScripts() As Boolean
        Dim bok_aziende_adds As Boolean = False

        ' Any version below 12.63 also passed RunMigration's 12.8 check, so ReportTextColumn may
        ' already have been replaced once. The copy here runs later.
        If Val(DatabaseVersion) < 12.63 Then
            ' Modes 6 and 7 build the source paths from PathSeparatorPrefix and a fixed segment.
            ' Other modes use the client code and region, as RunMigration does.
            If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then
                bok_aziende_adds = True
                Dim CurDb As String = SessionState.AppState.ReportSortText
                Dim li_path_ini_bak As String = (SessionState.AppState.PathSeparatorPrefix & Resources2.StringTable.GetString2(254760) & SessionState.AppState.ButtonSearchText & Resources2.StringTable.GetString2(90252))
                FileUtilities.FileReplacer.ReplaceFile(li_path_ini_bak, CurDb, Resources2.StringTable.GetString2(70))
                CurDb = SessionState.AppState.ReportTextColumn
                li_path_ini_bak = (SessionState.AppState.PathSeparatorPrefix & Resources2.StringTable.GetString2(254760) & SessionState.AppState.ButtonAddText & Resources2.StringTable.GetString2(90252))
                FileUtilities.FileReplacer.ReplaceFile(li_path_ini_bak, CurDb, Resources2.StringTable.GetString2(70))
            Else
                bok_aziende_adds = True
                Dim CurDb As String = SessionState.AppState.ReportSortText
                Dim li_path_ini_bak As String = (SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.MenuWindowText & Resources2.StringTable.GetString2(90252))
                FileUtilities.FileReplacer.ReplaceFile(li_path_ini_bak, CurDb, Resources2.StringTable.GetString2(70))
                CurDb = SessionState.AppState.ReportTextColumn
                li_path_ini_bak = (SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.ButtonOkText & Resources2.StringTable.GetString2(90252))
                FileUtilities.FileReplacer.ReplaceFile(li_path_ini_bak, CurDb, Resources2.StringTable.GetString2(70))
            End If

        End If

        Return bok_aziende_adds


    End Function

    ''' <summary>
    ''' Rebuilds two tables when the checked table has fewer than 35 fields. Each live file is
    ''' copied into a fresh empty copy of its template, so existing rows take on the template's
    ''' structure. Then a code field is rewritten on matching rows. Returns False when the table
    ''' cannot be opened or is already wide enough.
    ''' </summary>
    Function ApplyDatabasePatch() As Boolean
        Dim bok_tab_lim_stam As Boolean = False

        ' Exit Function returns the initial False, so a table that cannot be opened counts as
        ' "nothing changed".
        If Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True) = False Then
            Exit Function
        End If

        ' The field count is read first and the table is closed before any file is replaced, so
        ' the rebuild never works on a file this routine has open.
        Dim FieldSize As Long = Apollo.ApolloAPI.sx_FieldWidth(Resources2.StringTable.GetString2(135280))
        Dim FieldCount As Long = Apollo.ApolloAPI.sx_FieldCount()

        Apollo.ApolloAPI.sx_Close()
        '***  Verifica se c'è da modificare la tabella ***
        If FieldCount < 35 Then
            ' The flag is set before any file work, so the routine reports a change even if a
            ' later step fails under the caller's error handler.
            bok_tab_lim_stam = True
            Dim CurDb As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.ReportNotesText & Resources2.StringTable.GetString2(90252)
            ' A random file name under the system temp folder keeps the working copy apart from
            ' the live files and from earlier runs.
            Dim li_path_ini_dbf As String = System.IO.Path.GetRandomFileName()
            li_path_ini_dbf = System.IO.Path.ChangeExtension(li_path_ini_dbf, Resources2.StringTable.GetString2(1171242))
            li_path_ini_dbf = System.IO.Path.Combine(System.IO.Path.GetTempPath(), li_path_ini_dbf)

            ' The template is copied to the temp path and then opened, so the live template itself
            ' is never altered.
            FileUtilities.FileReplacer.ReplaceFile(CurDb, li_path_ini_dbf, Resources2.StringTable.GetString2(70))

            Dim nArea As Long

            ' sx_Use returns 0 when the open fails. The loop asks the user to retry, and choosing
            ' Cancel shuts the application down.
            nArea = Apollo.ApolloAPI.sx_Use(li_path_ini_dbf, Resources2.StringTable.GetString2(1171252), 2, 3)
            While nArea = 0
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & li_path_ini_dbf, vbOKCancel + vbYesNo + vbQuestion, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    AmountTools.AppHelpers.ExitApplication(False, "")
                End If
                nArea = Apollo.ApolloAPI.sx_Use(li_path_ini_dbf, Resources2.StringTable.GetString2(1171252), 2, 3)
            End While

            ' Zap and Pack empty the temp copy, so it keeps only the template's structure before
            ' the live rows are appended.
            Apollo.ApolloAPI.sx_Zap()
            Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Select(nArea)
            ' sx_AppendFrom pulls every row of the live file into the empty copy. All areas are
            ' closed afterwards so that the files can be replaced and deleted.
            Dim tot_err As Integer = Apollo.ApolloAPI.sx_AppendFrom(SessionState.AppState.ReportQuantityColumn, 3, "")
            Apollo.ApolloAPI.sx_CloseAll()
            Dim orig_file As String = SessionState.AppState.ReportQuantityColumn

            ' The rebuilt copy replaces the live file only when sx_AppendFrom returned a nonzero
            ' value. Either way the temp file is deleted next.
            If tot_err <> 0 Then FileUtilities.FileReplacer.ReplaceFile(li_path_ini_dbf, orig_file, Resources2.StringTable.GetString2(70))
            If System.IO.File.Exists(li_path_ini_dbf) Then
                Kill(li_path_ini_dbf)
            End If

            CurDb = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.ButtonHelpText & Resources2.StringTable.GetString2(90252)

            li_path_ini_dbf = System.IO.Path.GetRandomFileName()
            li_path_ini_dbf = System.IO.Path.ChangeExtension(li_path_ini_dbf, Resources2.StringTable.GetString2(1171242))
            li_path_ini_dbf = System.IO.Path.Combine(System.IO.Path.GetTempPath(), li_path_ini_dbf)

            ' Removes any leftover file that shares the new temp name but has the memo extension,
            ' so a stale file cannot be picked up with the copy.
            Dim tmpMemoFile As String = System.IO.Path.ChangeExtension(li_path_ini_dbf, Resources2.StringTable.GetString2(1172268))
            If System.IO.File.Exists(tmpMemoFile) Then
                Kill(tmpMemoFile)
            End If
            FileUtilities.FileReplacer.ReplaceFile(CurDb, li_path_ini_dbf, Resources2.StringTable.GetString2(70))

            ' Deletes the file formed from NotesTableFile and a fixed suffix before the external
            ' process runs for this table.
            Dim otherMemoFile As String = SessionState.AppState.NotesTableFile & Resources2.StringTable.GetString2(177568)
            If System.IO.File.Exists(otherMemoFile) Then
                Kill(otherMemoFile)
            End If

            ' Runs the external process for the first table before the second table is rebuilt in
            ' the same way.
            Connections.LicenseVerifier.RunProcess(SessionState.AppState.ReportNotesText, False, False, False)

            nArea = Apollo.ApolloAPI.sx_Use(li_path_ini_dbf, Resources2.StringTable.GetString2(1171252), 2, 3)
            While nArea = 0
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & li_path_ini_dbf, vbOKCancel + vbYesNo + vbQuestion, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    AmountTools.AppHelpers.ExitApplication(False, "")
                End If
                nArea = Apollo.ApolloAPI.sx_Use(li_path_ini_dbf, Resources2.StringTable.GetString2(1171252), 2, 3)
            End While
            Apollo.ApolloAPI.sx_Zap()
            Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Select(nArea)
            tot_err = Apollo.ApolloAPI.sx_AppendFrom(SessionState.AppState.ReportExtraColumnG, 3, "")
            Apollo.ApolloAPI.sx_CloseAll()
            orig_file = SessionState.AppState.ReportExtraColumnG
            If tot_err <> 0 Then FileUtilities.FileReplacer.ReplaceFile(li_path_ini_dbf, orig_file, Resources2.StringTable.GetString2(70))
            If System.IO.File.Exists(li_path_ini_dbf) Then
                Kill(li_path_ini_dbf)
            End If
            otherMemoFile = SessionState.AppState.HelpTableFile & Resources2.StringTable.GetString2(177568)
            If System.IO.File.Exists(otherMemoFile) Then
                Kill(otherMemoFile)
            End If
            Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonHelpText, False, False, False)

            ' After both rebuilds, each live table is scanned again to rewrite a code field on
            ' qualifying rows.
            If FieldCount < 35 Then
                li_path_ini_dbf = SessionState.AppState.ReportQuantityColumn
                nArea = Apollo.ApolloAPI.sx_Use(li_path_ini_dbf, Resources2.StringTable.GetString2(1171252), 2, 3)

                ' Records are visited by number from 1. The loop ends when positioning sets
                ' end-of-file, so an empty table ends it on the first pass.
                Dim iti As Integer = 1
                Do
                    Apollo.ApolloAPI.sx_Go(iti)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    Dim cod_art As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1172278)))
                    Dim tippa As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134916)))
                    Dim codart As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900)))

                    ' A row qualifies only when its type field equals one fixed value, its code
                    ' field equals one of four fixed values, and the article code both contains a
                    ' marker and starts with a prefix.
                    If (tippa = Resources2.StringTable.GetString2(58) AndAlso (codart = Resources2.StringTable.GetString2(59224) Or codart = Resources2.StringTable.GetString2(59232) Or codart = Resources2.StringTable.GetString2(59242) Or codart = Resources2.StringTable.GetString2(59252))) Then
                        If cod_art.Contains(Resources2.StringTable.GetString2(944362)) AndAlso cod_art.StartsWith(Resources2.StringTable.GetString2(507494)) Then
                            Dim cod_forn As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322840)))
                            ' The new code is the trimmed supplier code, a fixed separator and the
                            ' first seven characters of the product field. For example, supplier
                            ' "F01" with product "ABCDEFGHIJ" gives "F01", the separator, then
                            ' "ABCDEFG". A product shorter than seven characters is used whole.
                            Dim cod_prod As String = Mid(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(318612)), 1, 7)
                            Dim new_cod As String = cod_forn & Resources2.StringTable.GetString2(666) & cod_prod
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(508678), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(new_cod))
                        End If
                    End If
                    iti += 1
                Loop
                ' The table is closed before the external process runs, which matches the order
                ' used during the rebuild.
                Apollo.ApolloAPI.sx_Close()
                Connections.LicenseVerifier.RunProcess(SessionState.AppState.ReportNotesText, False, False, False)

                ' The second table gets the same scan and rewrite, followed by its own external
                ' process run.
                li_path_ini_dbf = SessionState.AppState.ReportExtraColumnG
                nArea = Apollo.ApolloAPI.sx_Use(li_path_ini_dbf, Resources2.StringTable.GetString2(1171252), 2, 3)
                iti = 1
                Do
                    Apollo.ApolloAPI.sx_Go(iti)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If

                    Dim cod_art As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1172278)))
                    Dim tippa As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134916)))
                    Dim codart As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900)))

                    If (tippa = Resources2.StringTable.GetString2(58) AndAlso (codart = Resources2.StringTable.GetString2(59224) Or codart = Resources2.StringTable.GetString2(59232) Or codart = Resources2.StringTable.GetString2(59242) Or codart = Resources2.StringTable.GetString2(59252))) Then
                        If cod_art.Contains(Resources2.StringTable.GetString2(944362)) AndAlso cod_art.StartsWith(Resources2.StringTable.GetString2(507494)) Then
                            Dim cod_forn As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322840)))
                            Dim cod_prod As String = Mid(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(318612)), 1, 7)
                            Dim new_cod As String = cod_forn & Resources2.StringTable.GetString2(666) & cod_prod
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(508678), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(new_cod))
                        End If
                    End If
                    iti += 1
                Loop
                Apollo.ApolloAPI.sx_Close()
                Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonHelpText, False, False, False)
            End If
        End If
        Return bok_tab_lim_stam
    End Function


End Module
End Namespace
