' Opens five tables whose paths come from AppState, one routine per table, and keeps each table's
' handle in its own module field. Each routine picks append or read locking from the mode argument
' and calls the lock routine until it returns False. It counts the True results against the shared
' _maxFailures threshold, and at each crossing it writes a log entry and then either asks the user
' or, when not interactive, gives up. Once locking ends it sets the index order from a tag that
' all five share, and any exception yields False after closing a handle that is above zero.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports AmountTools
Imports SessionState
Imports Resources2
Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Opens the primary table, retrying while the lock call returns True, then sets the index
    ''' order. Returns True when the lock call returns False and setting the order raises nothing.
    ''' Returns False on any exception, or when non-interactive and the threshold is exceeded. In
    ''' interactive mode lock failures never produce False; it keeps retrying unless the user
    ''' cancels.
    ''' </summary>
    Public Function OpenPrimaryTablePathTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean

        ' The handle reset, the lock loop, the logging, the dialog and the order step all sit in
        ' one Try. An exception from any of them leaves through the Catch as a False result and is
        ' not passed to the caller.
        Try
            ' Assigning Nothing to a Short stores 0, which the Catch block treats as no handle to
            ' close.
            PrimaryTablePathArea = Nothing
            ' The counter is local, so each call starts from zero and failures from an earlier
            ' call never count toward this call's threshold.
            Dim retryCount As Integer = 0
            ' A match with this string-table entry selects append locking, and every other value
            ' selects read locking. Both branches share the same retry, log and prompt handling.
            If mode = StringTable.GetString2(70) Then
                ' The loop continues while the call returns True, so True here means the attempt
                ' did not succeed.
                Do While TryLockFileForAppend(AppState.PrimaryTablePath, PrimaryTablePathArea, StringTable.GetString2(1266906), "", 0)
                    ' This runs only after the lock call returned True, because a False result
                    ' ends the loop before the body runs.
                    retryCount = retryCount + 1
                    ' The comparison is strict. With _maxFailures at 3, the first log entry
                    ' follows the fourth True result, and after the reset each later round also
                    ' takes four. With _maxFailures at 0, every True result crosses the threshold.
                    If retryCount > _maxFailures Then
                        ' The log text joins a string-table entry, the path, a second entry and
                        ' the threshold, and ends with a newline. It is written before the
                        ' interactive test, so both kinds of caller get the entry.
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.PrimaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        ' Resetting here starts a fresh round of attempts after a non-cancelling
                        ' answer, instead of prompting again on every further failure.
                        retryCount = 0
                        If interactive Then
                            ' Only a Cancel result closes all tables and calls ExitApplication.
                            ' Any other answer falls through, and the loop tries again.
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.PrimaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                ' The flag passed is False and the text is empty. If
                                ' ExitApplication returns control here, execution falls back into
                                ' the loop and the lock call runs again with the counter already
                                ' at zero.
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Non-interactive callers get False at the first threshold crossing
                            ' without any dialog. The log entry has already been written.
                            Return False
                        End If
                    End If
                Loop
            Else
                ' The read branch repeats the append branch step for step. Only the lock routine
                ' differs, and it gets the same path, handle field and third argument.
                Do While TryLockFileForRead(AppState.PrimaryTablePath, PrimaryTablePathArea, StringTable.GetString2(1266906), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.PrimaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        ' The reset comes before the interactive test, so it also happens on the
                        ' non-interactive path, although that path returns at once.
                        retryCount = 0
                        If interactive Then
                            ' The style flags add up to 4 + 1 + 16 + 32 = 53. In the standard
                            ' MsgBoxStyle values that total equals RetryCancel (5) plus
                            ' Exclamation (48). Only vbCancel is tested, so every other result
                            ' leads to another attempt.
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.PrimaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' This Return leaves from inside the Try, so the Catch cleanup does
                            ' not run. The handle field keeps whatever value the last lock call
                            ' left in it.
                            Return False
                        End If
                    End If
                Loop
            End If

            ' Reached only after the lock call has returned False. An exception here is still
            ' caught below and turns the result into False.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes only when the field holds a positive value. It then clears the field so later
            ' checks see zero.
            If PrimaryTablePathArea > 0 Then
                ' sx_Close is called with no area argument, so the area it closes is decided
                ' inside that routine. Only after the call is the field set back to Nothing.
                sx_Close()
                PrimaryTablePathArea = Nothing
            End If
            ' Every exception ends here, including one thrown after the lock loop has finished. A
            ' False result therefore does not by itself show that the lock was never obtained.
            Return False
        End Try
        ' True is reached only through the normal exit of the loop, meaning a False lock result,
        ' followed by an order step that raised nothing.
        Return True

    End Function

    ''' <summary>
    ''' Same steps as OpenPrimaryTablePathTable, for the secondary table path and SecondaryCursor. Keep the
    ''' five routines in step when changing one.
    ''' </summary>
    Public Function OpenSecondaryTablePathTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean

        ' This routine differs from the primary one only in its path, AppState.SecondaryTablePath,
        ' its handle field, SecondaryCursor, and the string-table entry passed as the third lock
        ' argument. The mode test, threshold, messages and order tag are the same.
        Try
            ' The field is cleared before the first attempt, so the test in the Catch reflects
            ' only what this call's lock attempts stored.
            SecondaryCursor = Nothing
            Dim retryCount As Integer = 0
            ' The same entry 70 that selects append locking in the other four routines is used
            ' here, so one mode value means the same thing for all five tables.
            If mode = StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(AppState.SecondaryTablePath, SecondaryCursor, StringTable.GetString2(1266918), "", 0)
                    retryCount = retryCount + 1
                    ' _maxFailures is shared by all five routines, so changing it moves the log
                    ' and prompt point for every table at once.
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.SecondaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        retryCount = 0
                        If interactive Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.SecondaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' A non-interactive caller gets False after the first round of
                            ' failures, with the log entry written and no dialog shown.
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.SecondaryTablePath, SecondaryCursor, StringTable.GetString2(1266918), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.SecondaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        retryCount = 0
                        If interactive Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.SecondaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            ' The order tag comes from entry 30350, as it does in the other four routines, so each
            ' table's tag is looked up under the same name.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The cleanup closes and clears the handle only when SecondaryCursor is above zero; a
            ' value of zero skips straight to the False result.
            If SecondaryCursor > 0 Then
                sx_Close()
                SecondaryCursor = Nothing
            End If
            Return False
        End Try
        ' This line is reached only when the read or append loop has ended normally and the order
        ' step completed.
        Return True

    End Function

    ''' <summary>
    ''' Same steps as OpenPrimaryTablePathTable, for the tertiary table path and TertiaryTablePathArea.
    ''' </summary>
    Public Function OpenTertiaryTablePathTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean

        ' This routine follows the same steps for AppState.TertiaryTablePath, with
        ' TertiaryTablePathArea as the handle field and its own string-table entry as the third
        ' lock argument.
        Try
            TertiaryTablePathArea = Nothing
            Dim retryCount As Integer = 0
            If mode = StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(AppState.TertiaryTablePath, TertiaryTablePathArea, StringTable.GetString2(1266930), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.TertiaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        ' The counter restarts at zero, so an interactive caller that does not
                        ' cancel sees the dialog again only after another full round of
                        ' _maxFailures plus one True results.
                        retryCount = 0
                        If interactive Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.TertiaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' This early return skips the Catch, so TertiaryTablePathArea is not
                            ' cleared on this path.
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.TertiaryTablePath, TertiaryTablePathArea, StringTable.GetString2(1266930), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.TertiaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        retryCount = 0
                        If interactive Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.TertiaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            ' The order step runs only after the lock call has returned False, on either branch.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            If TertiaryTablePathArea > 0 Then
                sx_Close()
                TertiaryTablePathArea = Nothing
            End If
            ' Every exception in this routine maps to False, whichever step raised it.
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Same steps as OpenPrimaryTablePathTable, for the quaternary table path and QuaternaryTablePathArea.
    ''' </summary>
    Public Function OpenQuaternaryTablePathTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean

        ' This routine follows the same steps for AppState.QuaternaryTablePath, storing its handle
        ' in QuaternaryTablePathArea and passing its own string-table entry to both lock routines.
        Try
            QuaternaryTablePathArea = Nothing
            Dim retryCount As Integer = 0
            If mode = StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(AppState.QuaternaryTablePath, QuaternaryTablePathArea, StringTable.GetString2(1266942), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.QuaternaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        retryCount = 0
                        If interactive Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.QuaternaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' As in the other routines, a non-interactive failure returns without
                            ' the cleanup that the Catch performs.
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.QuaternaryTablePath, QuaternaryTablePathArea, StringTable.GetString2(1266942), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.QuaternaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        retryCount = 0
                        If interactive Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.QuaternaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            ' If the tag lookup or sorting raises here, the Catch closes QuaternaryTablePathArea
            ' when it is above zero and returns False.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            If QuaternaryTablePathArea > 0 Then
                sx_Close()
                QuaternaryTablePathArea = Nothing
            End If
            Return False
        End Try
        ' This routine returns True only after a False lock result and a completed order step.
        Return True

    End Function

    ''' <summary>
    ''' Same steps as OpenPrimaryTablePathTable, for the quinary table path and QuinaryTablePathArea.
    ''' </summary>
    Public Function OpenQuinaryTablePathTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean

        ' This routine follows the same steps for AppState.QuinaryTablePath, storing its handle in
        ' QuinaryTablePathArea. The third lock argument is the fifth entry in a series that rises
        ' by 12 per table, from 1266906 for the primary table to 1266954 here.
        Try
            QuinaryTablePathArea = Nothing
            Dim retryCount As Integer = 0
            If mode = StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(AppState.QuinaryTablePath, QuinaryTablePathArea, StringTable.GetString2(1266954), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.QuinaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        retryCount = 0
                        If interactive Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.QuinaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' A non-interactive failure here also leaves QuinaryTablePathArea
                            ' untouched, because the Return bypasses the Catch.
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.QuinaryTablePath, QuinaryTablePathArea, StringTable.GetString2(1266954), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.QuinaryTablePath + StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        retryCount = 0
                        If interactive Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.QuinaryTablePath, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            ' The order step shares tag entry 30350 with the other four routines.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            If QuinaryTablePathArea > 0 Then
                sx_Close()
                QuinaryTablePathArea = Nothing
            End If
            Return False
        End Try
        ' Reaching this line means the lock loop ended on a False result and the order step raised
        ' nothing.
        Return True

    End Function

End Module
End Namespace
