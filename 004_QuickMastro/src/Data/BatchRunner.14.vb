' Opens five data files, each named by a path held in SessionState.AppState, through five
' functions that share one pattern and differ only in the path, the module-level cursor field and
' the string-table entry passed to the lock call. Each function clears its cursor, then repeats an
' append or read lock attempt while the attempt returns True, logging and optionally prompting the
' user each time the count of failed attempts passes _maxFailures. When the loop ends, it sets the
' index order from a tag lookup and returns True. Any exception closes the area if the cursor is
' positive, clears the cursor and returns False.
Namespace Data
Partial Module BatchRunner
    ''' <summary>
    ''' Returns True only when the lock loop ends and the order is set. Returns False when askUser
    ''' is False and attempts pass _maxFailures, or when any exception is raised. An openMode equal
    ''' to string-table entry 70 picks the append lock, and any other value picks the read lock.
    ''' </summary>
    Public Function RunScanSequence(Optional openMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            ' The cursor is cleared before any lock attempt, so the catch block sees a positive
            ' value only if it was set after this point. The retries counter counts True results
            ' from the lock call.
            ScanCursor = 0 : Dim retries = 0
            If openMode = Resources2.StringTable.GetString2(70) Then
                ' Loops while the lock call returns True, and each such result counts as one
                ' failed attempt. The first result other than True ends the loop and moves on to
                ' setting the order.
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAU, ScanCursor, Resources2.StringTable.GetString2(1265294), "", 0) = True
                    retries += 1
                    ' With _maxFailures = 3, the fourth True result makes retries 4. That exceeds
                    ' the limit and triggers the log entry, then either the prompt or the early
                    ' return.
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAU & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        ' Clearing the counter lets the loop keep trying after a prompt that is
                        ' not cancelled. That allows another _maxFailures + 1 attempts before the
                        ' next log entry and prompt.
                        retries = 0
                        If askUser Then
                            ' Only a Cancel result closes all areas and exits the application. Any
                            ' other answer falls through, and the loop calls the lock again.
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAU, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' When askUser is False, the function gives up the first time the
                            ' limit is passed instead of retrying without end.
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Same retry, log and prompt handling as the append branch, but it uses the read
                ' lock call on the same path, cursor and string-table entry.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAU, ScanCursor, Resources2.StringTable.GetString2(1265294), "", 0) = True
                    retries += 1
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAU & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAU, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            ' Reached only after a lock call returns something other than True. sx_TagArea looks
            ' up the tag named by string-table entry 30350, and its result goes straight to
            ' sx_SetOrder. An exception from either call lands in the catch block below.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' In a single-line If, both statements after Then belong to the condition, so the
            ' cursor is reset only when sx_Close is called. A zero cursor closes nothing.
            If ScanCursor > 0 Then Apollo.ApolloAPI.sx_Close() : ScanCursor = 0
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same sequence as RunScanSequence, applied to the path in ReportExtraColumnAX with BankCursor
    ''' and string-table entry 1265304. Return values follow the same rules.
    ''' </summary>
    Public Function RunBankSequence(Optional openMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            ' BankCursor is cleared first, so the catch block closes an area only when the cursor
            ' was set during this call.
            BankCursor = 0 : Dim retries = 0
            If openMode = Resources2.StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAX, BankCursor, Resources2.StringTable.GetString2(1265304), "", 0) = True
                    retries += 1
                    ' The counter resets after each prompt, so log entries recur every
                    ' _maxFailures + 1 failed attempts for as long as the user answers anything
                    ' other than Cancel.
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAX & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAX, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Non-interactive callers get False here, with BankCursor left as the
                            ' lock call left it.
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Read-lock branch, used for any openMode other than entry 70, with the same retry
                ' limit and prompt.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAX, BankCursor, Resources2.StringTable.GetString2(1265304), "", 0) = True
                    retries += 1
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAX & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAX, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            ' Index order is set only once the lock loop has ended, using the same tag name as the
            ' other four functions.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes and clears only when BankCursor is positive, then reports failure.
            If BankCursor > 0 Then Apollo.ApolloAPI.sx_Close() : BankCursor = 0
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same sequence for the path in ReportExtraColumnAW, with Setting74 as the cursor field and
    ''' entry 1265314 passed to the lock call.
    ''' </summary>
    Public Function RunZoneSequence(Optional openMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            ' Setting74 plays the cursor role here: it is cleared at the start and tested in the
            ' catch block.
            Setting74 = 0 : Dim retries = 0
            If openMode = Resources2.StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAW, Setting74, Resources2.StringTable.GetString2(1265314), "", 0) = True
                    retries += 1
                    ' The limit check and the reset below give the same cycle as the other
                    ' functions: one log entry per _maxFailures + 1 True results.
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAW & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAW, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Read-lock branch for the ReportExtraColumnAW path.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAW, Setting74, Resources2.StringTable.GetString2(1265314), "", 0) = True
                    retries += 1
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAW & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAW, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            ' Failure of the tag lookup or the order call is turned into a False return by the
            ' catch block.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Uses Setting74, not a field named like the others, to decide whether to close.
            If Setting74 > 0 Then Apollo.ApolloAPI.sx_Close() : Setting74 = 0
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same sequence for the path in ReportExtraColumnAY, with LaneCursor and entry 1265324.
    ''' </summary>
    Public Function RunLaneSequence(Optional openMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            LaneCursor = 0 : Dim retries = 0
            If openMode = Resources2.StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAY, LaneCursor, Resources2.StringTable.GetString2(1265324), "", 0) = True
                    retries += 1
                    ' Passing the limit logs the path and the limit value, then prompts or returns
                    ' False depending on askUser.
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAY & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAY, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Read-lock branch for the ReportExtraColumnAY path.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAY, LaneCursor, Resources2.StringTable.GetString2(1265324), "", 0) = True
                    retries += 1
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAY & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAY, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes only when LaneCursor is positive, then clears it so a later call starts from
            ' zero.
            If LaneCursor > 0 Then Apollo.ApolloAPI.sx_Close() : LaneCursor = 0
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same sequence for the path in ReportExtraColumnAV, with RouteCursor and entry 1265334.
    ''' </summary>
    Public Function RunRouteSequence(Optional openMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            RouteCursor = 0 : Dim retries = 0
            If openMode = Resources2.StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAV, RouteCursor, Resources2.StringTable.GetString2(1265334), "", 0) = True
                    retries += 1
                    ' For example, with _maxFailures = 5, the log and prompt come on the 6th,
                    ' 12th, 18th True result, and so on, until the lock call stops returning True
                    ' or the user cancels.
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAV & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAV, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Read-lock branch for the ReportExtraColumnAV path.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAV, RouteCursor, Resources2.StringTable.GetString2(1265334), "", 0) = True
                    retries += 1
                    If retries > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAV & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                        retries = 0
                        If askUser Then
                            ' Cancel ends the session after closing all areas. Any other answer
                            ' keeps retrying.
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnAV, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll() : AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes only when RouteCursor is positive, then clears it before returning False.
            If RouteCursor > 0 Then Apollo.ApolloAPI.sx_Close() : RouteCursor = 0
            Return False
        End Try
        ' Reached only after the lock loop has ended and the order has been set without an
        ' exception.
        Return True
    End Function
End Module
End Namespace
