' Opens five work files, each named by a path in AppState, into a module-level work-area variable,
' using an append lock when mode matches one table string and a read lock otherwise. Each function
' repeats its lock call until it returns False. After every run of more than _maxFailures failed
' attempts it writes a log line and, when showPrompt is True, shows a dialog where Cancel closes
' every area and calls ExitApplication. Once the loop ends, every function sets the order from the
' same tag lookup and returns True. Any exception closes the area if one was assigned, zeroes the
' variable and returns False.
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports AmountTools.AppHelpers
Imports Resources2.StringTable
Imports SessionState

Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Opens the ReportExtraColumnAF work file into ReportExtraColumnAFArea and retries while it stays
    ''' locked. Returns False on an exception, or when the limit is passed with showPrompt False.
    ''' </summary>
    Public Function OpenReportExtraColumnAFTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        ' The whole body sits in one Try, so an exception from the lock calls, the dialog or the
        ' ordering step lands in the single Catch below.
        Try
            ' Zeroed first so that the Catch test shows whether an area was assigned during this
            ' call, not one left over from an earlier call.
            ReportExtraColumnAFArea = 0
            ' Counts failed attempts in the current round only; it is reset after each log and
            ' prompt, so the limit applies per round, not in total.
            Dim failureCount As Integer = 0
            ' Picks the append lock when mode equals table string 70, otherwise the read lock; the
            ' retry, log and prompt steps are the same in both branches.
            If mode = GetString2(70) Then
                ' The loop runs while the lock call returns True and ends only once it returns
                ' False; this code waits no time between attempts.
                While (TryLockFileForAppend(AppState.ReportExtraColumnAF, ReportExtraColumnAFArea, GetString2(1265144), "", 0))
                    failureCount += 1
                    ' The test is strictly greater: if _maxFailures were 3, attempts 1 to 3 only
                    ' count, and the fourth failed attempt brings the log line and the prompt.
                    If failureCount > _maxFailures Then
                        ' The log line carries the file path and the limit that was passed.
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAF & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        ' Reset before the prompt so that a user who does not cancel gets a fresh
                        ' round of attempts before being asked again.
                        failureCount = 0
                        If showPrompt Then
                            ' Only a Cancel answer stops; any other answer falls through and the
                            ' loop tries the lock again.
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAF, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                ' Every open area is closed before ExitApplication is called, not
                                ' only this file's area.
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            ' With no prompt the function gives up at the first passed limit and
                            ' returns False from inside the loop, so the Catch cleanup does not
                            ' run on this path.
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read-lock branch keeps the same counting, logging and prompt rules as the
                ' append branch.
                While (TryLockFileForRead(AppState.ReportExtraColumnAF, ReportExtraColumnAFArea, GetString2(1265144), "", 0))
                    failureCount += 1
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAF & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAF, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' Runs only after a lock call has returned False. It sets the order from the tag
            ' looked up by table string 30350, the same tag every function here uses.
            sx_SetOrder(sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            ' A value above zero means an area was assigned before the exception, so it is closed
            ' and the variable zeroed; at zero there is nothing to close.
            If ReportExtraColumnAFArea > 0 Then
                sx_Close()
                ReportExtraColumnAFArea = 0
            End If
            ' The exception is swallowed and not logged here; the caller only gets False.
            Return False
        End Try
        ' Reached only when the lock loop ended and the order was set with no exception.
        Return True
    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnAFTable, for ReportExtraColumnAC and ReportExtraColumnACArea.
    ''' </summary>
    Public Function OpenReportExtraColumnACTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' Same zeroing as in the AF function, here on ReportExtraColumnACArea, before any lock
            ' attempt.
            ReportExtraColumnACArea = 0
            Dim failureCount As Integer = 0
            If mode = GetString2(70) Then
                ' The lock call passes table string 1265154 where the AF function passes 1265144;
                ' the other arguments match.
                While (TryLockFileForAppend(AppState.ReportExtraColumnAC, ReportExtraColumnACArea, GetString2(1265154), "", 0))
                    failureCount += 1
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAC & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAC, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' As in the append branch, a passed limit with showPrompt False returns False from
                ' here.
                While (TryLockFileForRead(AppState.ReportExtraColumnAC, ReportExtraColumnACArea, GetString2(1265154), "", 0))
                    failureCount += 1
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAC & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAC, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' An exception from this ordering step is still caught, and the Catch then closes the
            ' area that was just locked.
            sx_SetOrder(sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            ' Same cleanup rule as the AF function, applied to ReportExtraColumnACArea.
            If ReportExtraColumnACArea > 0 Then
                sx_Close()
                ReportExtraColumnACArea = 0
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnAFTable, for ReportExtraColumnAG and ScanOffsetTertiary.
    ''' </summary>
    Public Function OpenReportExtraColumnAGTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' ScanOffsetTertiary is the work area for this file, so it is what the lock calls
            ' receive and what the Catch tests.
            ScanOffsetTertiary = 0
            Dim failureCount As Integer = 0
            If mode = GetString2(70) Then
                ' The lock call passes table string 1265164 here.
                While (TryLockFileForAppend(AppState.ReportExtraColumnAG, ScanOffsetTertiary, GetString2(1265164), "", 0))
                    failureCount += 1
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAG & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAG, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While (TryLockFileForRead(AppState.ReportExtraColumnAG, ScanOffsetTertiary, GetString2(1265164), "", 0))
                    failureCount += 1
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAG & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        ' The dialog and exit path match the append branch, including the counter
                        ' reset just above.
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAG, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            sx_SetOrder(sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            ' Tests ScanOffsetTertiary, the same variable the lock calls received, not an AG-named
            ' area.
            If ScanOffsetTertiary > 0 Then
                sx_Close()
                ScanOffsetTertiary = 0
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnAFTable, for ReportExtraColumnAH and ReportExtraColumnAHArea.
    ''' </summary>
    Public Function OpenReportExtraColumnAHTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ReportExtraColumnAHArea = 0
            Dim failureCount As Integer = 0
            If mode = GetString2(70) Then
                ' The lock call passes table string 701214 here; the four other functions use
                ' strings numbered from 1265144 to 1265174.
                While (TryLockFileForAppend(AppState.ReportExtraColumnAH, ReportExtraColumnAHArea, GetString2(701214), "", 0))
                    failureCount += 1
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAH & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAH, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' Same retry rules as the append branch, with the same table string passed to the
                ' read lock.
                While (TryLockFileForRead(AppState.ReportExtraColumnAH, ReportExtraColumnAHArea, GetString2(701214), "", 0))
                    failureCount += 1
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAH & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAH, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            sx_SetOrder(sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            ' Closes and zeroes ReportExtraColumnAHArea only when the lock call had set it above
            ' zero.
            If ReportExtraColumnAHArea > 0 Then
                sx_Close()
                ReportExtraColumnAHArea = 0
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnAFTable, for ReportExtraColumnAK and ReportExtraColumnAKArea.
    ''' </summary>
    Public Function OpenReportExtraColumnAKTable(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' Zeroes ReportExtraColumnAKArea for the same Catch test as the other functions.
            ReportExtraColumnAKArea = 0
            Dim failureCount As Integer = 0
            If mode = GetString2(70) Then
                ' The lock call passes table string 1265174; with the append mode, this file gets
                ' the append lock rather than the read lock.
                While (TryLockFileForAppend(AppState.ReportExtraColumnAK, ReportExtraColumnAKArea, GetString2(1265174), "", 0))
                    failureCount += 1
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAK & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAK, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While (TryLockFileForRead(AppState.ReportExtraColumnAK, ReportExtraColumnAKArea, GetString2(1265174), "", 0))
                    failureCount += 1
                    ' The limit is again strictly greater than _maxFailures, and the count
                    ' restarts after each log line.
                    If failureCount > _maxFailures Then
                        WriteLog(GetString2(1264684) & AppState.ReportExtraColumnAK & GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        failureCount = 0
                        If showPrompt Then
                            If (MsgBox(GetString2(1264684) & AppState.ReportExtraColumnAK, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.Cancel) Then
                                sx_CloseAll()
                                ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' The same shared tag lookup as the other four functions sets the order for this area.
            sx_SetOrder(sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            If ReportExtraColumnAKArea > 0 Then
                sx_Close()
                ReportExtraColumnAKArea = 0
            End If
            ' Returns False after cleanup; nothing about the exception reaches the caller.
            Return False
        End Try
        Return True
    End Function
End Module
End Namespace
