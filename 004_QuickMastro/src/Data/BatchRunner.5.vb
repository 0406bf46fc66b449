' Opens five report column tables through the Apollo database engine, for appending or for
' reading, and keeps each table's work area number in a module-level field. Every opener follows
' the same order: zero the area, call the lock-and-open routine until it stops returning True,
' escalate after too many attempts, then select an index order. Escalation writes a log entry and
' then either asks the user to retry or cancel, or returns False when prompting is off. Any
' exception is caught, closes a recorded area, and yields False. A zero area field marks a table
' these functions did not leave open.
Imports Resources2

Namespace Data
    Partial Module BatchRunner
        ''' <summary>
        ''' Work area number for the report-category table as set during
        ''' OpenReportCategoryColumnTable. It is zeroed on entry and after a caught exception, so
        ''' zero means no area is recorded.
        ''' </summary>
        Public ReportCategoryColumnArea As Short
        ''' <summary>
        ''' Work area number for the report-branch table. It follows the same zeroing rules as
        ''' ReportCategoryColumnArea, driven by OpenReportBranchColumnTable.
        ''' </summary>
        Public ReportBranchColumnArea As Short

        ''' <summary>
        ''' Returns True once the lock loop ends and the index order is set. It returns False when
        ''' an exception is caught, or when prompting is off and the attempts run out. With
        ''' prompting on, exhausted attempts do not produce False: the loop keeps retrying unless
        ''' the user picks Cancel, which closes all areas and exits the application.
        ''' </summary>
        Function OpenReportTypeColumnTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
            Try
                ' Cleared before the first attempt so that a value left from an earlier open
                ' cannot lead the catch block to close an area this call never opened.
                ReportTypeColumnArea = 0
                ' Counts consecutive True results from the lock call and restarts at zero after
                ' each escalation.
                Dim retryCount As Integer = 0
                ' A mode equal to string-table entry 70 takes the append lock. Any other mode
                ' takes the read lock.
                If mode = StringTable.GetString2(70) Then
                    ' The body runs only while the call returns True, so a False result on the
                    ' first call skips retrying entirely. The area field is passed on every
                    ' attempt, and the third argument is this table's own string-table value,
                    ' which is the same in both branches.
                    Do While TryLockFileForAppend(SessionState.AppState.ReportTypeColumn, ReportTypeColumnArea, StringTable.GetString2(1264834), "", 0)
                        retryCount += 1
                        ' Escalation happens on the attempt after the limit. With _maxFailures at
                        ' 3, the first three True results simply loop again and the fourth one
                        ' logs and prompts.
                        If retryCount > _maxFailures Then
                            ' The log line names the table path and the failure limit, and ends
                            ' with a newline so that repeated escalations stay on separate lines.
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportTypeColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            ' Resetting here gives a full new batch of attempts after Retry. With
                            ' a limit of 3, the next prompt comes four attempts later.
                            retryCount = 0
                            If showPrompt Then
                                ' Any answer other than Cancel falls through, and the loop calls
                                ' the lock again.
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportTypeColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ' Cancel closes every open Apollo area before exiting, not
                                    ' just this table's.
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                ' Without prompting, the caller gets False at the first escalation
                                ' instead of waiting on the user.
                                Return False
                            End If
                        End If
                    Loop
                Else
                    ' The read branch mirrors the append branch step for step. Only the lock
                    ' routine differs.
                    Do While TryLockFileForRead(SessionState.AppState.ReportTypeColumn, ReportTypeColumnArea, StringTable.GetString2(1264834), "", 0)
                        retryCount += 1
                        If retryCount > _maxFailures Then
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportTypeColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportTypeColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Loop
                End If
                ' Runs only after the lock loop ends. It selects the index order from the tag that
                ' sx_TagArea resolves for string-table entry 30350, and all five openers use that
                ' same entry.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            Catch ex As Exception
                ' The colon keeps both statements inside the single-line If, so the area is closed
                ' and zeroed only when a positive area number was recorded before the exception.
                If ReportTypeColumnArea > 0 Then Apollo.ApolloAPI.sx_Close() : ReportTypeColumnArea = 0
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Same steps as OpenReportTypeColumnTable, for the report-category table and ReportCategoryColumnArea.
        ''' </summary>
        Function OpenReportCategoryColumnTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
            Try
                ReportCategoryColumnArea = 0
                Dim retryCount As Integer = 0
                If mode = StringTable.GetString2(70) Then
                    ' This table passes entry 1264844 as the third argument, in both the append
                    ' branch and the read branch.
                    Do While TryLockFileForAppend(SessionState.AppState.ReportCategoryColumn, ReportCategoryColumnArea, StringTable.GetString2(1264844), "", 0)
                        retryCount += 1
                        ' The same escalation threshold applies as in the report-type opener: the
                        ' attempt numbered _maxFailures plus one triggers the log and the choice
                        ' below.
                        If retryCount > _maxFailures Then
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportCategoryColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            ' Zeroing lets Retry start a fresh count rather than escalating again
                            ' on the very next True result.
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportCategoryColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                ' With prompting off, False is returned while
                                ' ReportCategoryColumnArea keeps whatever value the last lock call
                                ' left in it.
                                Return False
                            End If
                        End If
                    Loop
                Else
                    ' Same retry rules as the append branch above, using the read lock for the
                    ' category table.
                    Do While TryLockFileForRead(SessionState.AppState.ReportCategoryColumn, ReportCategoryColumnArea, StringTable.GetString2(1264844), "", 0)
                        retryCount += 1
                        If retryCount > _maxFailures Then
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportCategoryColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportCategoryColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Loop
                End If
                ' Uses the same tag lookup as the other openers, once this table's lock loop
                ' finishes.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            Catch ex As Exception
                ' Only a positive ReportCategoryColumnArea triggers sx_Close. Zero means no area
                ' was recorded that needs closing.
                If ReportCategoryColumnArea > 0 Then Apollo.ApolloAPI.sx_Close() : ReportCategoryColumnArea = 0
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Same steps as OpenReportTypeColumnTable, for the report-branch table and ReportBranchColumnArea.
        ''' </summary>
        Function OpenReportBranchColumnTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
            Try
                ' Zeroed up front so that the catch block below reacts only to an area recorded
                ' during this call.
                ReportBranchColumnArea = 0
                Dim retryCount As Integer = 0
                If mode = StringTable.GetString2(70) Then
                    ' The branch table passes entry 314580 as its third argument, and the read
                    ' branch uses the same entry.
                    Do While TryLockFileForAppend(SessionState.AppState.ReportBranchColumn, ReportBranchColumnArea, StringTable.GetString2(314580), "", 0)
                        retryCount += 1
                        If retryCount > _maxFailures Then
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportBranchColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            ' The counter restarts after each escalation, so a user who keeps
                            ' choosing Retry sees a prompt every _maxFailures plus one attempts.
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportBranchColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                ' A batch caller without prompting receives False here and must
                                ' handle the unopened branch table itself.
                                Return False
                            End If
                        End If
                    Loop
                Else
                    ' Read-lock counterpart of the loop above, with identical escalation and exit
                    ' behaviour.
                    Do While TryLockFileForRead(SessionState.AppState.ReportBranchColumn, ReportBranchColumnArea, StringTable.GetString2(314580), "", 0)
                        retryCount += 1
                        If retryCount > _maxFailures Then
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportBranchColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportBranchColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Loop
                End If
                ' Index order selection happens only on the success path. An exception raised here
                ' still reaches the catch block, which closes the area.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            Catch ex As Exception
                ' Closes and zeroes ReportBranchColumnArea only when it holds a positive value at
                ' the time of the exception.
                If ReportBranchColumnArea > 0 Then Apollo.ApolloAPI.sx_Close() : ReportBranchColumnArea = 0
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Same steps as OpenReportTypeColumnTable, for the report-section table and ReportSectionColumnArea.
        ''' </summary>
        Function OpenReportSectionColumnTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
            Try
                ' ReportSectionColumnArea starts at zero so that a failure before any lock attempt
                ' leaves nothing for the catch block to close.
                ReportSectionColumnArea = 0
                Dim retryCount As Integer = 0
                If mode = StringTable.GetString2(70) Then
                    ' The section table passes entry 1264854 as its third argument in both
                    ' branches.
                    Do While TryLockFileForAppend(SessionState.AppState.ReportSectionColumn, ReportSectionColumnArea, StringTable.GetString2(1264854), "", 0)
                        retryCount += 1
                        If retryCount > _maxFailures Then
                            ' Logged before any prompt, so the log records every escalation even
                            ' when the user later retries.
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportSectionColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportSectionColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ' As in the other openers, Cancel shuts every Apollo area and
                                    ' ends the application rather than returning False.
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Loop
                Else
                    ' Read-lock path for the section table, with the same limit, log line and
                    ' prompt.
                    Do While TryLockFileForRead(SessionState.AppState.ReportSectionColumn, ReportSectionColumnArea, StringTable.GetString2(1264854), "", 0)
                        retryCount += 1
                        If retryCount > _maxFailures Then
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportSectionColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportSectionColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Loop
                End If
                ' Selects the index order by the shared tag entry once the section table's lock
                ' loop exits.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            Catch ex As Exception
                ' A positive ReportSectionColumnArea is closed and reset, and a zero value is left
                ' as it is.
                If ReportSectionColumnArea > 0 Then Apollo.ApolloAPI.sx_Close() : ReportSectionColumnArea = 0
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Same steps as OpenReportTypeColumnTable, for the report-region table and ReportRegionColumnArea.
        ''' </summary>
        Function OpenReportRegionColumnTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
            Try
                ' Reset before any attempt, in the same way as the other four openers.
                ReportRegionColumnArea = 0
                Dim retryCount As Integer = 0
                If mode = StringTable.GetString2(70) Then
                    ' The region table passes entry 1264864 as its third argument in both
                    ' branches.
                    Do While TryLockFileForAppend(SessionState.AppState.ReportRegionColumn, ReportRegionColumnArea, StringTable.GetString2(1264864), "", 0)
                        retryCount += 1
                        If retryCount > _maxFailures Then
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportRegionColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            ' Restarting the count here gives another _maxFailures plus one
                            ' attempts before the next escalation.
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportRegionColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                ' With prompting off, this is the only non-exception path that
                                ' returns False.
                                Return False
                            End If
                        End If
                    Loop
                Else
                    ' Read-lock loop for the region table, with escalation identical to the append
                    ' branch.
                    Do While TryLockFileForRead(SessionState.AppState.ReportRegionColumn, ReportRegionColumnArea, StringTable.GetString2(1264864), "", 0)
                        retryCount += 1
                        If retryCount > _maxFailures Then
                            AmountTools.AppHelpers.WriteLog(StringTable.GetString2(1264684) & SessionState.AppState.ReportRegionColumn & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                            retryCount = 0
                            If showPrompt Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & SessionState.AppState.ReportRegionColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Loop
                End If
                ' Runs after the region table's lock loop, using the same tag entry as every
                ' opener in this module.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            Catch ex As Exception
                ' Closes and zeroes ReportRegionColumnArea only when it is positive, then returns
                ' False.
                If ReportRegionColumnArea > 0 Then Apollo.ApolloAPI.sx_Close() : ReportRegionColumnArea = 0
                Return False
            End Try
            ' Reached only when the lock loop has exited normally and the index order has been set
            ' without an exception.
            Return True
        End Function

    End Module
End Namespace
