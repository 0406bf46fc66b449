' Acquires a lock on each of five report files, one method per file, and then selects an index
' order on it through the Apollo API. Every method follows the same path. It zeroes its
' module-level cursor field, then calls TryLockFileForAppend or TryLockFileForRead in a loop while
' that call returns True. It counts failed tries against _maxFailures, and once the loop ends it
' calls sx_SetOrder with the tag area looked up from string table entry 30350. Past the limit it
' logs the failure and then either asks the user whether to go on or returns False at once. The
' cursor fields are shared with the rest of the partial module, and the catch path closes an area
' only when its cursor is positive.
Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Works on the file named by SessionState.AppState.ReportExtraColumnAZ, using ScanCursorOne
    ''' and table entry 1265344. It returns True once a lock call reports success and the order is
    ''' set. It returns False when showPrompt is False and the retries run out, or when anything
    ''' throws. NoInlining keeps the JIT from folding this method into its callers.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function RunOrderOne(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' Zeroing the cursor before any attempt means the catch block below closes an area
            ' only if the cursor turned positive during this call, not because of a value left
            ' from an earlier call.
            ScanCursorOne = 0
            ' The counter is local, so every call starts a fresh count of failed lock tries.
            Dim Attempts As Integer = 0

            ' A mode equal to table entry 70 takes the append-lock branch, and any other mode
            ' value takes the read-lock branch.
            If mode = Resources2.StringTable.GetString2(70) Then
                ' The loop keeps running while the lock call returns True, so True means the try
                ' failed and another is needed. A False result ends the loop and falls through to
                ' the order step.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAZ, ScanCursorOne, Resources2.StringTable.GetString2(1265344), "", 0)
                    Attempts += 1

                    ' With _maxFailures at 3, for example, the fourth failed try makes Attempts 4,
                    ' which exceeds the limit. Because of the reset below, the log and prompt then
                    ' happen on tries 4, 8, 12 and so on.
                    If Attempts > _maxFailures Then

                        ' The log entry joins a leading message, the file path and the failure
                        ' limit, and ends with a newline.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAZ + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")

                        ' Resetting gives the next round a fresh budget of _maxFailures + 1 tries,
                        ' instead of logging and prompting on every later failure.
                        Attempts = 0

                        ' Without a prompt, the method gives up the first time the limit is
                        ' exceeded and returns False straight from the loop, without going through
                        ' the catch block.
                        If showPrompt Then
                            ' A Cancel answer closes every Apollo area and calls ExitApplication.
                            ' Any other answer returns to the while condition and retries with the
                            ' counter already reset.
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAZ, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                ' The close covers all open areas, not only the one this method
                                ' was trying to lock.
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While
            Else
                ' The read branch repeats the append branch line for line, and only the lock call
                ' differs. Any change to retry, logging or prompt handling has to be made in both
                ' branches.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAZ, ScanCursorOne, Resources2.StringTable.GetString2(1265344), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAZ + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")

                        Attempts = 0

                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAZ, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While

            End If
            ' This step is reached only after a lock call returns False. sx_TagArea finds the
            ' order number for the tag name in entry 30350, and sx_SetOrder makes that order
            ' active.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch er As Exception
            ' A positive cursor is treated as an open area, so it is closed and zeroed. While the
            ' cursor is still 0, nothing is closed.
            If (ScanCursorOne > 0) Then
                Apollo.ApolloAPI.sx_Close()
                ScanCursorOne = 0
            End If
            ' Every exception, whether from the lock call, the log, the prompt or the order step,
            ' ends in False, and the exception object is not used.
            Return False
        End Try
        ' True means a lock call succeeded and the order step completed without throwing.
        Return True
    End Function

    ''' <summary>
    ''' Follows the same steps as RunOrderOne, applied to ReportExtraColumnBA with ScanCursorTwo and
    ''' table entry 1265354.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function RunOrderTwo(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' Zeroed first so the catch path can tell whether this call left a positive value in
            ' ScanCursorTwo.
            ScanCursorTwo = 0
            Dim Attempts As Integer = 0

            ' The append-or-read choice uses the same table entry 70 as the other four methods.
            If mode = Resources2.StringTable.GetString2(70) Then
                ' Each True result here counts as one failed try for the BA file.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBA, ScanCursorTwo, Resources2.StringTable.GetString2(1265354), "", 0)
                    Attempts += 1
                    ' The limit check is the same as in RunOrderOne. Only the file path in the log
                    ' and prompt text changes.
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBA + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")
                        Attempts = 0

                        ' With showPrompt True, the loop can only end through a successful lock or
                        ' the Cancel exit path, since other answers keep retrying.
                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBA, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While
            Else
                ' The read-lock loop for BA is the same as the append loop above apart from the
                ' lock call.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBA, ScanCursorTwo, Resources2.StringTable.GetString2(1265354), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBA + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")

                        Attempts = 0

                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBA, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While

            End If
            ' The same tag entry 30350 is used here as in every other method of this module.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch er As Exception
            ' Only ScanCursorTwo is examined and reset here, so the cursors of the other files are
            ' left as they are.
            If (ScanCursorTwo > 0) Then
                Apollo.ApolloAPI.sx_Close()
                ScanCursorTwo = 0
            End If
            Return False
        End Try
        ' True is reached only when the loop exited through a False lock result and the order step
        ' did not throw.
        Return True
    End Function

    ''' <summary>
    ''' Applies the same steps to ReportExtraColumnBC with table entry 1265364. The handle goes into
    ''' ScanCursorFour, so code that checks or closes this file's area has to use ScanCursorFour.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function RunOrderThree(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' ScanCursorFour belongs to this method, while RunOrderFour uses ScanCursorThree.
            ScanCursorFour = 0
            Dim Attempts As Integer = 0

            If mode = Resources2.StringTable.GetString2(70) Then
                ' The append-lock retry loop for the BC file, counting failures in Attempts.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBC, ScanCursorFour, Resources2.StringTable.GetString2(1265364), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBC + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")

                        ' Restarts the count so the next log entry and prompt come after another
                        ' _maxFailures + 1 failures.
                        Attempts = 0

                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBC, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While
            Else
                ' The read-lock loop for BC, identical to the append loop except for the lock
                ' call.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBC, ScanCursorFour, Resources2.StringTable.GetString2(1265364), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBC + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")

                        Attempts = 0

                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBC, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While

            End If
            ' Runs only once the BC lock loop has ended.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch er As Exception
            ' ScanCursorFour is the cursor closed here, matching the one zeroed at the top of this
            ' method.
            If (ScanCursorFour > 0) Then
                Apollo.ApolloAPI.sx_Close()
                ScanCursorFour = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Applies the same steps to ReportExtraColumnBD with table entry 1265374, storing its handle
    ''' in ScanCursorThree.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function RunOrderFour(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try
            ' ScanCursorThree is zeroed here, and the catch path below checks the same field.
            ScanCursorThree = 0
            Dim Attempts As Integer = 0

            If mode = Resources2.StringTable.GetString2(70) Then
                ' Append-lock retries for BD, under the same _maxFailures limit as the other
                ' files.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBD, ScanCursorThree, Resources2.StringTable.GetString2(1265374), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBD + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")

                        ' Resets the count after each logged round, as in the other methods.
                        Attempts = 0

                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBD, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While
            Else
                ' Read-lock retries for BD, mirroring the append branch.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBD, ScanCursorThree, Resources2.StringTable.GetString2(1265374), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBD + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")

                        Attempts = 0

                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBD, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While

            End If
            ' Selects the order from entry 30350 once BD has been locked.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch er As Exception
            ' Closes and zeroes ScanCursorThree only when it is positive.
            If (ScanCursorThree > 0) Then
                Apollo.ApolloAPI.sx_Close()
                ScanCursorThree = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Applies the same steps to ReportExtraColumnBE with ScanCursorFive and table entry 1265384.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function RunOrderFive(Optional mode As String = "", Optional showPrompt As Boolean = True) As Boolean
        Try

            ' Cleared before any lock attempt so the catch block acts only on a value set during
            ' this call.
            ScanCursorFive = 0
            Dim Attempts As Integer = 0

            If mode = Resources2.StringTable.GetString2(70) Then
                ' Append-lock retries for BE, stopping once the lock call returns False.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBE, ScanCursorFive, Resources2.StringTable.GetString2(1265384), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBE + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")
                        ' With _maxFailures at 5, for example, prompts come on tries 6, 12, 18
                        ' because of this reset.
                        Attempts = 0

                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBE, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While
            Else
                ' Read-lock retries for BE, the same as the append loop apart from the lock call.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBE, ScanCursorFive, Resources2.StringTable.GetString2(1265384), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBE + Resources2.StringTable.GetString2(1264562) +
                                                     _maxFailures.ToString() + Environment.NewLine, True, "")

                        Attempts = 0

                        If showPrompt Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBE, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Question,
                                      Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else : Return False
                        End If
                    End If
                End While
            End If
            ' The order step is the last action before the method returns True.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch er As Exception
            ' Closes the area only when ScanCursorFive is positive, then zeroes it so a later
            ' check sees no open area.
            If (ScanCursorFive > 0) Then
                Apollo.ApolloAPI.sx_Close()
                ScanCursorFive = 0
            End If
            Return False
        End Try
        ' Success is reported only after both the lock loop and the order step have finished.
        Return True
    End Function

End Module
End Namespace
