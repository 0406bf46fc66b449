' Rebuilds four tables whose structure has fewer fields than expected, and separately maps message
' numbers to text held in SessionState.AppState. Each RepairTable function opens its table through
' Data.BatchRunner and reads the field count of the table that call left current. When the count
' is below that table's threshold, the function closes the table and puts a file named from
' AppState text at a random temp name. It then empties that temp table, appends the records from
' the table's backup path, and puts the result over the backup when the append returns nonzero.
' All steps share the Apollo open-table and selected-area state, so their order matters.
' GetMessageText only reads AppState and touches no tables.
Imports Apollo

Namespace DatabaseRepair
Partial Module DatabaseMaintenance


    ''' <summary>
    ''' Returns True when table one was found with too few fields and the rebuild was run, and False
    ''' when the open failed or the field count was already high enough. Ris is set before any file
    ''' work, so True does not mean the append or the final replace succeeded.
    ''' </summary>
    Private Function RepairTableOne() As Boolean
        Dim Ris As Boolean = False
        ' sx_FieldCount below reads whatever table is current, so it depends on OpenTableOne
        ' returning True with table one left open.
        If Data.BatchRunner.OpenTableOne("", True) Then
            Dim N As Integer = ApolloAPI.sx_FieldCount()
            ' A table with 16 fields passes the test and gets rebuilt, while 17 or more leaves it
            ' untouched and returns False.
            If (N < 17) Then
                Ris = True
                ' The table is closed here, before any file is replaced or the temp table is
                ' opened.
                ApolloAPI.sx_Close()

                ' GetRandomFileName gives a bare file name with no directory, so the temp file is
                ' created relative to the current working directory, and the extension is then
                ' swapped for the one from the string table.
                Dim sTempFileName As String = System.IO.Path.GetRandomFileName()
                sTempFileName = System.IO.Path.ChangeExtension(sTempFileName, Resources2.StringTable.GetString2(1171242))

                ' The name is assembled from PathSeparatorPrefix, a fixed string,
                ' ReportSubtitleText and a suffix string; only the AppState part differs between
                ' the four repair functions.
                Dim sSourceFileName As String = SessionState.AppState.PathSeparatorPrefix & Resources2.StringTable.GetString2(254760) & SessionState.AppState.ReportSubtitleText & Resources2.StringTable.GetString2(90252)
                ' Puts the file at sSourceFileName under the temp name, so the rest of the method
                ' works on the temp file rather than on that file.
                FileUtilities.FileReplacer.ReplaceFile(sSourceFileName, sTempFileName, Resources2.StringTable.GetString2(70))

                Dim Area As Integer
                ' Retries the open until sx_Use returns a nonzero work area, which is the only way
                ' out of the loop apart from the Cancel branch.
                Do
                    Area = ApolloAPI.sx_Use(sTempFileName, Resources2.StringTable.GetString2(1172388), 2, 3)
                    If Area <> 0 Then
                        Exit Do
                    End If
                    ' The button flags vbYesNo (4) Or vbOKCancel (1) combine to 5, the
                    ' Retry/Cancel set, so any answer other than Cancel goes round the loop and
                    ' calls sx_Use again.
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & sTempFileName, vbYesNo Or vbOKCancel Or vbQuestion, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                Loop
                ' Zap then Pack clear every record from the temp table, so only the appended
                ' backup records end up in it.
                ApolloAPI.sx_Zap()
                ApolloAPI.sx_Pack()
                ' Selecting the temp table's area makes it the target of the append that follows.
                ApolloAPI.sx_Select(CShort(Area))

                ' The records are read from TableOneBackupPath into the selected temp table, and
                ' the return value z decides below whether the backup gets replaced.
                Dim z As Integer = ApolloAPI.sx_AppendFrom(SessionState.AppState.TableOneBackupPath, 3, "")

                ' Closes every open table, the temp one included, so its file is no longer held
                ' open when it is moved or deleted below.
                ApolloAPI.sx_CloseAll()

                sSourceFileName = sTempFileName
                ' When the append worked (z not 0), the rebuilt file overwrites the backup path and
                ' the backup has the new layout with the old records; else the backup stays as it was.
                If z <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sSourceFileName, SessionState.AppState.TableOneBackupPath, Resources2.StringTable.GetString2(70))

                ' Kill runs only when the temp file is still there, for example when z was 0 and
                ' nothing was replaced onto the backup path.
                If System.IO.File.Exists(sSourceFileName) Then
                    Kill(sSourceFileName)
                End If

            End If
        End If
        ' The result says only whether the rebuild was attempted, not whether it succeeded.
        Return Ris
    End Function

    ''' <summary>
    ''' Same steps as RepairTableOne, but the table is opened through RunQuinaryTagSync. The source
    ''' name is built with ReportNumberText, and records come from and go back to
    ''' TableTwoBackupPath.
    ''' </summary>
    Private Function RepairTableTwo() As Boolean
        Dim Ris As Boolean = False
        If Data.BatchRunner.RunQuinaryTagSync("", True) Then
            Dim N As Integer = ApolloAPI.sx_FieldCount()
            ' The threshold is 17, the same as for table one: 16 fields or fewer triggers the
            ' rebuild.
            If (N < 17) Then
                Ris = True
                ApolloAPI.sx_Close()

                Dim sTempFileName As String = System.IO.Path.GetRandomFileName()
                sTempFileName = System.IO.Path.ChangeExtension(sTempFileName, Resources2.StringTable.GetString2(1171242))

                Dim sSourceFileName As String = SessionState.AppState.PathSeparatorPrefix & Resources2.StringTable.GetString2(254760) & SessionState.AppState.ReportNumberText & Resources2.StringTable.GetString2(90252)
                FileUtilities.FileReplacer.ReplaceFile(sSourceFileName, sTempFileName, Resources2.StringTable.GetString2(70))

                Dim Area As Integer
                Do
                    Area = ApolloAPI.sx_Use(sTempFileName, Resources2.StringTable.GetString2(1172388), 2, 3)
                    If Area <> 0 Then
                        Exit Do
                    End If
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & sTempFileName, vbYesNo Or vbOKCancel Or vbQuestion, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                Loop
                ApolloAPI.sx_Zap()
                ApolloAPI.sx_Pack()
                ApolloAPI.sx_Select(CShort(Area))

                Dim z As Integer = ApolloAPI.sx_AppendFrom(SessionState.AppState.TableTwoBackupPath, 3, "")

                ApolloAPI.sx_CloseAll()

                sSourceFileName = sTempFileName
                ' The backup is replaced only when the append returned nonzero; otherwise
                ' TableTwoBackupPath keeps its previous contents.
                If z <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sSourceFileName, SessionState.AppState.TableTwoBackupPath, Resources2.StringTable.GetString2(70))

                If System.IO.File.Exists(sSourceFileName) Then
                    Kill(sSourceFileName)
                End If

            End If
        End If
        Return Ris
    End Function

    ''' <summary>
    ''' Same steps as RepairTableOne for table three, with ReportTitleSuffix in the source name and
    ''' TableThreeBackupPath as both the append source and the replace target.
    ''' </summary>
    Private Function RepairTableThree() As Boolean
        Dim Ris As Boolean = False
        If Data.BatchRunner.OpenTableThree("", True) Then
            Dim N As Integer = ApolloAPI.sx_FieldCount()
            ' This table needs 18 fields, so a count of 17 or lower starts the rebuild.
            If (N < 18) Then
                Ris = True
                ApolloAPI.sx_Close()

                Dim sTempFileName As String = System.IO.Path.GetRandomFileName()
                sTempFileName = System.IO.Path.ChangeExtension(sTempFileName, Resources2.StringTable.GetString2(1171242))

                Dim sSourceFileName As String = SessionState.AppState.PathSeparatorPrefix & Resources2.StringTable.GetString2(254760) & SessionState.AppState.ReportTitleSuffix & Resources2.StringTable.GetString2(90252)
                FileUtilities.FileReplacer.ReplaceFile(sSourceFileName, sTempFileName, Resources2.StringTable.GetString2(70))

                Dim Area As Integer
                Do
                    Area = ApolloAPI.sx_Use(sTempFileName, Resources2.StringTable.GetString2(1172388), 2, 3)
                    If Area <> 0 Then
                        Exit Do
                    End If
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & sTempFileName, vbYesNo Or vbOKCancel Or vbQuestion, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                Loop
                ApolloAPI.sx_Zap()
                ApolloAPI.sx_Pack()
                ApolloAPI.sx_Select(CShort(Area))

                Dim z As Integer = ApolloAPI.sx_AppendFrom(SessionState.AppState.TableThreeBackupPath, 3, "")

                ApolloAPI.sx_CloseAll()

                sSourceFileName = sTempFileName
                If z <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sSourceFileName, SessionState.AppState.TableThreeBackupPath, Resources2.StringTable.GetString2(70))

                If System.IO.File.Exists(sSourceFileName) Then
                    Kill(sSourceFileName)
                End If

            End If
        End If
        Return Ris
    End Function

    ''' <summary>
    ''' Same steps as RepairTableOne for table four, with ReportTitlePrefix in the source name and
    ''' TableFourBackupPath as both the append source and the replace target.
    ''' </summary>
    Private Function RepairTableFour() As Boolean
        Dim Ris As Boolean = False
        If Data.BatchRunner.OpenTableFour("", True) Then
            Dim N As Integer = ApolloAPI.sx_FieldCount()
            ' The threshold is 19 here, the highest of the four: a table with 18 fields is
            ' rebuilt.
            If (N < 19) Then
                Ris = True
                ApolloAPI.sx_Close()

                Dim sTempFileName As String = System.IO.Path.GetRandomFileName()
                sTempFileName = System.IO.Path.ChangeExtension(sTempFileName, Resources2.StringTable.GetString2(1171242))

                Dim sSourceFileName As String = SessionState.AppState.PathSeparatorPrefix & Resources2.StringTable.GetString2(254760) & SessionState.AppState.ReportTitlePrefix & Resources2.StringTable.GetString2(90252)
                FileUtilities.FileReplacer.ReplaceFile(sSourceFileName, sTempFileName, Resources2.StringTable.GetString2(70))

                Dim Area As Integer
                Do
                    ' Unlike the other three functions, the second sx_Use argument here comes from
                    ' string id 1172610 instead of 1172388.
                    Area = ApolloAPI.sx_Use(sTempFileName, Resources2.StringTable.GetString2(1172610), 2, 3)
                    If Area <> 0 Then
                        Exit Do
                    End If
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & sTempFileName, vbYesNo Or vbOKCancel Or vbQuestion, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                Loop
                ApolloAPI.sx_Zap()
                ApolloAPI.sx_Pack()
                ApolloAPI.sx_Select(CShort(Area))

                Dim z As Integer = ApolloAPI.sx_AppendFrom(SessionState.AppState.TableFourBackupPath, 3, "")

                ApolloAPI.sx_CloseAll()

                sSourceFileName = sTempFileName
                If z <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sSourceFileName, SessionState.AppState.TableFourBackupPath, Resources2.StringTable.GetString2(70))

                If System.IO.File.Exists(sSourceFileName) Then
                    Kill(sSourceFileName)
                End If

            End If
        End If
        Return Ris
    End Function

    ''' <summary>
    ''' Looks up a text value by its position from 1 to 99, reading SessionState.AppState on each
    ''' call, so later changes to those properties show up on the next call. For example, an index
    ''' of 2 returns SupportEmail.
    ''' </summary>
    Public Function GetMessageText(index As Short) As String
        Dim result As String = ""
        ' Cases map by number only, not by any property-name order, so inserting or renumbering a
        ' case shifts which text every caller gets.
        Select Case index
            Case 1
                result = SessionState.AppState.HelpUrl
            Case 2
                result = SessionState.AppState.SupportEmail
            Case 3
                result = SessionState.AppState.ReportTargetText
            Case 4
                result = SessionState.AppState.WebsiteUrl
            Case 5
                result = SessionState.AppState.ReportSourceText
            Case 6
                result = SessionState.AppState.FormHeaderText
            Case 7
                result = SessionState.AppState.ReportStampText
            Case 8
                result = SessionState.AppState.FormFooterText
            Case 9
                result = SessionState.AppState.ReportTagText
            Case 10
                result = SessionState.AppState.FormSubheadText
            Case 11
                result = SessionState.AppState.ReportNotesText
            Case 12
                result = SessionState.AppState.FormNoteText
            Case 13
                result = SessionState.AppState.ReportBodyText
            Case 14
                result = SessionState.AppState.FormCaptionText
            Case 15
                result = SessionState.AppState.FormTooltipText
            Case 16
                result = SessionState.AppState.ButtonBackText
            Case 17
                result = SessionState.AppState.ButtonFinishText
            Case 18
                result = SessionState.AppState.MessageText18
            Case 19
                result = SessionState.AppState.ButtonCloseText
            Case 20
                result = SessionState.AppState.ButtonPrintText
            Case 21
                result = SessionState.AppState.ButtonBrowseText
            Case 22
                result = SessionState.AppState.ButtonRefreshText
            Case 23
                result = SessionState.AppState.ButtonExportText
            Case 24
                result = SessionState.AppState.ButtonSaveText
            Case 25
                result = SessionState.AppState.ButtonCancelText
            Case 26
                result = SessionState.AppState.ButtonApproveText
            Case 27
                result = SessionState.AppState.ButtonPostText
            Case 28
                result = SessionState.AppState.ButtonRejectText
            Case 29
                result = SessionState.AppState.ButtonSendText
            Case 30
                result = SessionState.AppState.ButtonCalculateText
            Case 31
                result = SessionState.AppState.MessageText31
            Case 32
                result = SessionState.AppState.ButtonSelectText
            Case 33
                result = SessionState.AppState.ButtonUploadText
            Case 34
                result = SessionState.AppState.ButtonHelpText
            Case 35
                result = SessionState.AppState.ButtonDownloadText
            Case 36
                result = SessionState.AppState.ButtonCopyText
            Case 37
                result = SessionState.AppState.ButtonFilterText
            Case 38
                result = SessionState.AppState.ButtonCheckText
            Case 39
                result = SessionState.AppState.ButtonSortText
            Case 40
                result = SessionState.AppState.ButtonCreateText
            Case 41
                result = SessionState.AppState.ButtonGoText
            Case 42
                result = SessionState.AppState.ButtonDeleteText
            Case 43
                result = SessionState.AppState.ButtonStopText
            Case 44
                result = SessionState.AppState.MessageText44
            Case 45
                result = SessionState.AppState.ButtonStartText
            Case 46
                result = SessionState.AppState.ButtonRedoText
            Case 47
                result = SessionState.AppState.ButtonPauseText
            Case 48
                result = SessionState.AppState.ButtonUndoText
            Case 49
                result = SessionState.AppState.ButtonResumeText
            Case 50
                result = SessionState.AppState.ButtonPasteText
            Case 51
                result = SessionState.AppState.ButtonRetryText
            Case 52
                result = SessionState.AppState.ButtonSkipText
            Case 53
                result = SessionState.AppState.ButtonIgnoreText
            Case 54
                result = SessionState.AppState.ButtonAllText
            Case 55
                result = SessionState.AppState.ButtonNoneText
            Case 56
                result = SessionState.AppState.MessageText56
            Case 57
                result = SessionState.AppState.MessageText57
            Case 58
                result = SessionState.AppState.ButtonLessText
            Case 59
                result = SessionState.AppState.ButtonDetailsText
            Case 60
                result = SessionState.AppState.ButtonOptionsText
            Case 61
                result = SessionState.AppState.ButtonSettingsText
            Case 62
                result = SessionState.AppState.ButtonAboutText
            Case 63
                result = SessionState.AppState.ButtonExitText
            Case 64
                result = SessionState.AppState.ButtonHomeText
            Case 65
                result = SessionState.AppState.ButtonListText
            Case 66
                result = SessionState.AppState.ButtonGridText
            Case 67
                result = SessionState.AppState.ButtonChartText
            Case 68
                result = SessionState.AppState.ButtonTodayText
            Case 69
                result = SessionState.AppState.ButtonYesterdayText
            Case 70
                result = SessionState.AppState.ButtonWeekText
            Case 71
                result = SessionState.AppState.MessageText71
            Case 72
                result = SessionState.AppState.MessageText72
            Case 73
                result = SessionState.AppState.ButtonFirstText
            Case 74
                result = SessionState.AppState.ButtonPreviousText
            Case 75
                result = SessionState.AppState.MessageText75
            Case 76
                result = SessionState.AppState.ButtonFollowingText
            Case 77
                result = SessionState.AppState.ButtonYearText
            Case 78
                result = SessionState.AppState.ButtonJumpText
            Case 79
                result = SessionState.AppState.ButtonZoomText
            Case 80
                result = SessionState.AppState.ButtonLinkText
            Case 81
                result = SessionState.AppState.ButtonSplitText
            Case 82
                result = SessionState.AppState.ButtonUnlinkText
            Case 83
                result = SessionState.AppState.MessageText83
            Case 84
                result = SessionState.AppState.ButtonLockText
            Case 85
                result = SessionState.AppState.ButtonScanText
            Case 86
                result = SessionState.AppState.ButtonUnlockText
            Case 87
                result = SessionState.AppState.ButtonArchiveText
            Case 88
                result = SessionState.AppState.ButtonReturnText
            Case 89
                result = SessionState.AppState.ButtonBookText
            Case 90
                result = SessionState.AppState.ButtonShipText
            Case 91
                result = SessionState.AppState.ButtonRestoreText
            Case 92
                result = SessionState.AppState.ButtonInvoiceText
            Case 93
                result = SessionState.AppState.ButtonPayText
            Case 94
                result = SessionState.AppState.ComboBoxDefault
            Case 95
                result = SessionState.AppState.ListBoxDefault
            Case 96
                result = SessionState.AppState.DraftText
            Case 97
                result = SessionState.AppState.TextBoxDefault
            Case 98
                result = SessionState.AppState.ScratchText
            Case 99
                result = SessionState.AppState.MessageText99
        End Select
        ' Any index with no case, such as 0, a negative number or 100, returns the empty string
        ' that result was started with.
        Return result
    End Function

End Module
End Namespace
