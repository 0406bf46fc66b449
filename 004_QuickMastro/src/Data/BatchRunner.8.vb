' Five near-identical functions each open one work area through a retrying helper call and then
' select an index order on it. Each function has its own module-level cursor field, its own path
' from SessionState.AppState and its own string-table id. Each one clears its cursor and calls
' TryLockFileForAppend when a equals string 70, or TryLockFileForRead otherwise, and repeats the
' call for as long as it returns True. After more than _maxFailures repeats it logs the failure,
' then either returns False (when c is False) or shows a Retry/Cancel prompt, where Cancel closes
' all Apollo areas and exits the application. On success the order named by string 30350 is set
' and True is returned; an exception closes the area when the cursor is positive and returns
' False.
Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Returns True once the helper stops returning True and the order is set. Returns False when c
    ''' is False and the retry limit is passed, or on any exception. Only an exact match of a with
    ''' string 70 takes the append path; any other value takes the read path.
    ''' </summary>
    Public Function ScanAlphaTags(Optional a$ = "", Optional c As Boolean = True) As Boolean
        Try

            Dim doppioni As Integer

            ' The cursor is cleared first so that the catch block's AlphaCursor > 0 test reflects
            ' only what this call set, not a value left from an earlier scan.
            AlphaCursor = 0

            ' doppioni counts True returns of the helper since the start or since the last limit
            ' breach.
            doppioni = 0

            If a = Resources2.StringTable.GetString2(70) Then

                ' The body runs each time the helper returns True and the loop ends on the first
                ' False return, so a False result is what lets the function go on to set the
                ' order.
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnG, AlphaCursor, Resources2.StringTable.GetString2(1264954), "", 0)

                    doppioni += 1

                    ' The test is strictly greater than. With _maxFailures = 3, the fourth True
                    ' return makes doppioni 4 and triggers the log; three returns alone do not.
                    If doppioni > _maxFailures Then

                        ' The log entry carries the path and the limit value, and it is written
                        ' before either branch below, so every breach is recorded even when a
                        ' dialog follows.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnG & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        ' Resetting gives each Retry a fresh batch. With _maxFailures = 3, the
                        ' next prompt comes only after four more True returns, not on the very
                        ' next one.
                        doppioni = 0

                        ' c decides whether a limit breach is interactive; callers passing False
                        ' get False back at once and no dialog.
                        If c Then

                            ' Only Cancel is acted on. Retry falls through, and the loop calls the
                            ' helper again with the counter at zero.
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnG, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                ' sx_CloseAll runs before ExitApplication, so the close reaches
                                ' every open area and not just the one this function was opening.
                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            ' Returning from inside Try skips the order step. The cursor keeps
                            ' whatever the helper left in it, because only the catch path closes
                            ' the area and zeroes it.
                            Return False

                        End If

                    End If

                Loop

            Else

                ' The read path keeps the same retry, log and prompt rules as the append path,
                ' with the same path, cursor and string id; only the helper differs.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnG, AlphaCursor, Resources2.StringTable.GetString2(1264954), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnG & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        doppioni = 0

                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnG, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            Return False

                        End If

                    End If

                Loop

            End If

            ' Reached only after the helper returned False. sx_TagArea looks up the tag named by
            ' string 30350, and its result becomes the active order; an exception here is caught
            ' below.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

        Catch ex As Exception

            ' A positive cursor is treated as an area opened during this call, so it is closed and
            ' zeroed; when the cursor is zero the close is skipped.
            If AlphaCursor > 0 Then

                Apollo.ApolloAPI.sx_Close()

                AlphaCursor = 0

            End If

            ' Every exception, whether from the helper, the dialog or the order step, ends here as
            ' a plain False; ex is not logged.
            Return False

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same steps as ScanAlphaTags, for the path in ReportExtraColumnK with BetaCursor and string
    ''' id 1264964. A change to the retry or prompt rules has to be copied into all five functions
    ''' to keep them alike.
    ''' </summary>
    Public Function ScanBetaTags(Optional a$ = "", Optional c As Boolean = True) As Boolean
        Try

            Dim doppioni As Integer

            ' Cleared so that the catch block closes only an area opened by this call.
            BetaCursor = 0

            doppioni = 0

            If a = Resources2.StringTable.GetString2(70) Then

                ' The append path, chosen when a equals string 70; it loops while the helper
                ' returns True.
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnK, BetaCursor, Resources2.StringTable.GetString2(1264964), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        ' The log and the dialog both name ReportExtraColumnK, so the entry points
                        ' to the path that kept failing.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnK & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        doppioni = 0

                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnK, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            ' False here leaves BetaCursor as the helper set it; the area is not
                            ' closed on this path.
                            Return False

                        End If

                    End If

                Loop

            Else

                ' The read path, for any other a.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnK, BetaCursor, Resources2.StringTable.GetString2(1264964), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnK & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        doppioni = 0

                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnK, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            Return False

                        End If

                    End If

                Loop

            End If

            ' Sets the same order tag, string 30350, as the other four functions, after the area
            ' has been opened.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

        Catch ex As Exception

            ' Closes and zeroes only when BetaCursor is positive.
            If BetaCursor > 0 Then

                Apollo.ApolloAPI.sx_Close()

                BetaCursor = 0

            End If

            Return False

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same steps as ScanAlphaTags, for the path in ReportExtraColumnL with GammaCursor and string
    ''' id 1264974.
    ''' </summary>
    Public Function ScanGammaTags(Optional a$ = "", Optional c As Boolean = True) As Boolean
        Try

            Dim doppioni As Integer

            ' Cleared before the open attempt; the catch below relies on it to decide whether to
            ' close.
            GammaCursor = 0

            doppioni = 0

            If a = Resources2.StringTable.GetString2(70) Then

                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnL, GammaCursor, Resources2.StringTable.GetString2(1264974), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnL & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        doppioni = 0

                        ' With c False, the first breach returns False, after one log entry and
                        ' _maxFailures + 1 helper calls.
                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnL, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                ' Cancel exits the application after all areas are closed; Retry
                                ' keeps looping.
                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            Return False

                        End If

                    End If

                Loop

            Else

                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnL, GammaCursor, Resources2.StringTable.GetString2(1264974), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnL & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        doppioni = 0

                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnL, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            Return False

                        End If

                    End If

                Loop

            End If

            ' Runs only once the chosen helper has returned False.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

        Catch ex As Exception

            ' A positive GammaCursor leads to sx_Close and a reset to zero before returning False.
            If GammaCursor > 0 Then

                Apollo.ApolloAPI.sx_Close()

                GammaCursor = 0

            End If

            Return False

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same steps as ScanAlphaTags, for the path in ReportExtraColumnO with DeltaCursor and string
    ''' id 1264984; this function uses column O while ScanEpsilonTags uses column N.
    ''' </summary>
    Public Function ScanDeltaTags(Optional a$ = "", Optional c As Boolean = True) As Boolean
        Try

            Dim doppioni As Integer

            DeltaCursor = 0

            doppioni = 0

            If a = Resources2.StringTable.GetString2(70) Then

                ' The append path keeps calling the helper for as long as it returns True.
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnO, DeltaCursor, Resources2.StringTable.GetString2(1264984), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnO & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        ' The counter goes back to zero, so after Retry the limit is counted again
                        ' from the start.
                        doppioni = 0

                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnO, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            Return False

                        End If

                    End If

                Loop

            Else

                ' The read path, for any a other than string 70, with the same limit handling.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnO, DeltaCursor, Resources2.StringTable.GetString2(1264984), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnO & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        doppioni = 0

                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnO, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            Return False

                        End If

                    End If

                Loop

            End If

            ' An exception from the order lookup is handled by the catch, which closes the area
            ' just opened.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

        Catch ex As Exception

            ' Closing depends only on DeltaCursor being positive, not on which step threw.
            If DeltaCursor > 0 Then

                Apollo.ApolloAPI.sx_Close()

                DeltaCursor = 0

            End If

            Return False

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same steps as ScanAlphaTags, for the path in ReportExtraColumnN with EpsilonCursor and
    ''' string id 1264994.
    ''' </summary>
    Public Function ScanEpsilonTags(Optional a$ = "", Optional c As Boolean = True) As Boolean
        Try

            Dim doppioni As Integer

            EpsilonCursor = 0

            doppioni = 0

            If a = Resources2.StringTable.GetString2(70) Then

                ' The append path, chosen only when a matches string 70 exactly.
                Do While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnN, EpsilonCursor, Resources2.StringTable.GetString2(1264994), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        ' The log names ReportExtraColumnN and the limit that was exceeded.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnN & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        doppioni = 0

                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnN, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            ' A non-interactive caller gets False without the order being set.
                            Return False

                        End If

                    End If

                Loop

            Else

                ' The read path, which counts failures the same way as the append path.
                Do While TryLockFileForRead(SessionState.AppState.ReportExtraColumnN, EpsilonCursor, Resources2.StringTable.GetString2(1264994), "", 0)

                    doppioni += 1

                    If doppioni > _maxFailures Then

                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnN & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")

                        doppioni = 0

                        If c Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportExtraColumnN, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                Apollo.ApolloAPI.sx_CloseAll()

                                AmountTools.AppHelpers.ExitApplication(False, "")

                            End If

                        Else

                            Return False

                        End If

                    End If

                Loop

            End If

            ' Sets the common order tag, string 30350, on the area just opened.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

        Catch ex As Exception

            ' A positive EpsilonCursor means an area to close before returning False.
            If EpsilonCursor > 0 Then

                Apollo.ApolloAPI.sx_Close()

                EpsilonCursor = 0

            End If

            Return False

        End Try

        Return True

    End Function

End Module
End Namespace
