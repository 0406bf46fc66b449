' Opens five data tables, each through its own function with the same shape. Each function resets
' its module-level area variable, then picks append or read locking from the access-mode argument
' and retries the lock until an attempt succeeds. Repeated failures are logged, and the prompt
' flag decides whether the user gets a Retry/Cancel box or the function returns False. Once a lock
' loop exits, the table's order is set by tag and the function returns True. Any exception closes
' whatever the area variable shows as open, zeroes it and returns False.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports AmountTools

Namespace Data
Partial Module BatchRunner
    ''' <summary>
    ''' Area value for the AM table, written by OpenReportExtraColumnAMTable. Its catch block treats
    ''' a value above zero as something to close and zero as nothing open.
    ''' </summary>
    Public ReportExtraColumnAMArea As Short

    ''' <summary>
    ''' Opens the AL table into PrimaryCursor. Returns True once the lock loop exits and the order
    ''' call returns, and False when retries run out with showPrompt False or when any exception is
    ''' thrown.
    ''' </summary>
    Function OpenReportExtraColumnALTable(Optional accessMode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' Zeroing the cursor before any attempt means the catch block's "> 0" test only closes
            ' something if the value was set during this call.
            PrimaryCursor = 0
            ' Counts failed lock attempts since the last log entry. It is local, so every call
            ' starts from zero.
            Dim failures As Integer = 0

            ' Append locking is used only when accessMode equals StringTable entry 70. Any other
            ' value, including the default empty string, takes the read-lock branch below.
            If accessMode = StringTable.GetString2(70) Then
                ' The body runs each time the lock call returns True, and the loop ends as soon as
                ' it returns False, so True marks a failed attempt. Nothing in this loop waits
                ' between attempts.
                While TryLockFileForAppend(AppState.ReportExtraColumnAL, PrimaryCursor, StringTable.GetString2(1265184), "", 0)
                    failures += 1
                    ' The limit is crossed on attempt _maxFailures + 1. For example, with
                    ' _maxFailures at 3, the fourth failed attempt logs and then prompts or
                    ' returns.
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAL & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        ' Resetting before the prompt means choosing Retry allows another
                        ' _maxFailures + 1 attempts before the next log entry and prompt, rather
                        ' than prompting on every later failure.
                        failures = 0

                        ' With showPrompt False there is no dialog, so the first time the limit is
                        ' crossed the caller simply gets False.
                        If showPrompt Then
                            ' The three style flags are OR-ed into one MsgBoxStyle value. Only
                            ' Cancel is acted on, so any other answer lets the loop make another
                            ' lock attempt. With repeated Retry answers the loop ends only on a
                            ' successful lock, Cancel or an exception.
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAL, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                ' The close call runs before the application exit call, so both
                                ' happen in this order when the user cancels.
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' Same retry, log and prompt pattern as the append branch, but with the read lock
                ' and the same counter.
                While TryLockFileForRead(AppState.ReportExtraColumnAL, PrimaryCursor, StringTable.GetString2(1265184), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAL & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAL, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If

            ' Reached only after a lock loop has exited, so the order is set only after an attempt
            ' succeeded. An exception from these calls still lands in the catch below.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The colon puts both statements under the single-line If, so PrimaryCursor is zeroed
            ' only when it was above zero, right after the close call.
            If PrimaryCursor > 0 Then sx_Close() : PrimaryCursor = 0
            ' The exception is not logged or shown here; the caller sees only False.
            Return False
        End Try
        ' Reached when a lock loop has exited and the order call returned without throwing.
        Return True
    End Function

    ''' <summary>
    ''' Same as OpenReportExtraColumnALTable, for AppState.ReportExtraColumnAJ into ReportExtraColumnAJArea.
    ''' </summary>
    Function OpenReportExtraColumnAJTable(Optional accessMode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' Zeroing first lets the catch close only a table whose area was set during this call.
            ReportExtraColumnAJArea = 0
            Dim failures As Integer = 0

            If accessMode = StringTable.GetString2(70) Then
                ' This table passes its own StringTable entry as the third argument, and the loop
                ' still continues while the lock call returns True.
                While TryLockFileForAppend(AppState.ReportExtraColumnAJ, ReportExtraColumnAJArea, StringTable.GetString2(1265194), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAJ & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAJ, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(AppState.ReportExtraColumnAJ, ReportExtraColumnAJArea, StringTable.GetString2(1265194), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAJ & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAJ, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If


            ' Runs only after one of the two lock loops has exited.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The catch closes and zeroes ReportExtraColumnAJArea without showing or logging the
            ' exception.
            If ReportExtraColumnAJArea > 0 Then sx_Close() : ReportExtraColumnAJArea = 0
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same as OpenReportExtraColumnALTable, for AppState.ReportExtraColumnAM into ReportExtraColumnAMArea.
    ''' </summary>
    Function OpenReportExtraColumnAMTable(Optional accessMode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' The field declared at the top of this module is reset here, so the catch's "> 0"
            ' test reflects only this call.
            ReportExtraColumnAMArea = 0
            Dim failures As Integer = 0

            If accessMode = StringTable.GetString2(70) Then
                ' A True result again means a failed attempt that must be retried.
                While TryLockFileForAppend(AppState.ReportExtraColumnAM, ReportExtraColumnAMArea, StringTable.GetString2(1265204), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAM & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAM, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(AppState.ReportExtraColumnAM, ReportExtraColumnAMArea, StringTable.GetString2(1265204), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAM & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAM, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If

            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Unlike the other four openers, this catch shows the exception text in a critical
            ' message box before closing. That box appears even when showPrompt is False.
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            If ReportExtraColumnAMArea > 0 Then sx_Close() : ReportExtraColumnAMArea = 0
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same as OpenReportExtraColumnALTable, for AppState.ReportExtraColumnAI into Counter64.
    ''' </summary>
    Function RunPrimaryIndexedBatch(Optional accessMode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' Counter64 serves as the area value for the AI table. It is zeroed first so the catch
            ' only closes what this call set.
            Counter64 = 0
            Dim failures As Integer = 0

            If accessMode = StringTable.GetString2(70) Then
                While TryLockFileForAppend(AppState.ReportExtraColumnAI, Counter64, StringTable.GetString2(1265214), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAI & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        ' As in the other openers, repeated Retry answers keep this loop going
                        ' until a lock succeeds, Cancel is chosen or an exception is thrown.
                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAI, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' Read-lock branch, used for every accessMode other than StringTable entry 70.
                While TryLockFileForRead(AppState.ReportExtraColumnAI, Counter64, StringTable.GetString2(1265214), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAI & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAI, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If


            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Counter64 is zeroed right after the close call, so a later call starts from a clean
            ' value.
            If Counter64 > 0 Then sx_Close() : Counter64 = 0
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same as OpenReportExtraColumnALTable, for AppState.ReportExtraColumnAN into Counter65.
    ''' </summary>
    Function RunSecondaryIndexedBatch(Optional accessMode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' Counter65 is the area value for the AN table and is reset before the first attempt.
            Counter65 = 0
            Dim failures As Integer = 0

            If accessMode = StringTable.GetString2(70) Then
                ' Append branch. It uses the same failure counter and limit as the read branch
                ' below.
                While TryLockFileForAppend(AppState.ReportExtraColumnAN, Counter65, StringTable.GetString2(1265224), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAN & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAN, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' Read branch with the same retry, log and prompt handling.
                While TryLockFileForRead(AppState.ReportExtraColumnAN, Counter65, StringTable.GetString2(1265224), "", 0)
                    failures += 1
                    If failures > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAN & StringTable.GetString2(1264562) & _maxFailures.ToString & System.Environment.NewLine, True, "")
                        failures = 0

                        If showPrompt Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnAN, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If

            ' Sets the order only once a lock loop has exited without returning False.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes and zeroes Counter65 only when it is above zero, then returns False without a
            ' message.
            If Counter65 > 0 Then sx_Close() : Counter65 = 0
            Return False
        End Try
        ' True means a lock loop exited and the order call returned without throwing.
        Return True
    End Function
End Module
End Namespace
