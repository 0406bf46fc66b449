' Opens one of five data files, one public function per file; the five differ only in the AppState
' path, the string-table entry passed to the lock call and the module field that receives the
' handle. Each compares mode with one string-table entry to choose an append or a read open, and
' repeats the attempt while the lock call returns True. After more than _maxFailures straight
' attempts it logs the path, then asks the user to retry or cancel, or returns False when askUser
' is False. It then sets the index order from one shared tag; any exception closes a positive
' handle and returns False.
Imports AmountTools
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Opens AppState.CodiceViaggi and stores the handle in Setting125. Returns True once the open
    ''' loop ends and the tag order is set, and False when askUser is False and attempts keep
    ''' failing or any exception occurs.
    ''' </summary>
    Public Function RunPrimaryTagSync(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean

        ' Counts attempts in the current round only; it starts again at zero after each log entry.
        Dim retryCount As Integer

        Try

            retryCount = 0
            ' Clears the shared handle first, so the catch block can only close a handle that this
            ' call has set.
            Setting125 = 0

            ' Only a mode equal to string-table entry 70 takes the append branch; every other
            ' value, the default included, falls to the read branch.
            Select Case mode
                Case StringTable.GetString2(70)
                    ' Do Until Not means the body runs each time the call returns True, and the
                    ' loop ends on the first False. The same path, field and entry 1266846 go to
                    ' both branches, so only the open kind differs.
                    Do Until Not TryLockFileForAppend(AppState.CodiceViaggi, Setting125, _
                        StringTable.GetString2(1266846), "", 0)
                        retryCount = retryCount + 1
                        ' The log line is written on the attempt after the limit: with
                        ' _maxFailures at 3, the fourth straight True return triggers it.
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.CodiceViaggi + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            ' Resetting here gives the user a fresh round of the same size after
                            ' choosing Retry, instead of a prompt on every further attempt.
                            retryCount = 0
                            ' In interactive use the loop is left only by a False from the lock
                            ' call or by the cancel path below; Retry falls through to the next
                            ' attempt.
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.CodiceViaggi, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ' Every open area is closed before ExitApplication runs, so
                                    ' the cancel path does not end the program with tables still
                                    ' open.
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                ' Callers without a user, such as batch runs, get False here
                                ' instead of a blocking prompt.
                                Return False
                            End If
                        End If

                    Loop
                Case Else
                    ' Read variant of the loop above: same counter, log, prompt and return rules,
                    ' with TryLockFileForRead as the only change.
                    Do Until Not TryLockFileForRead(AppState.CodiceViaggi, Setting125, _
                        StringTable.GetString2(1266846), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.CodiceViaggi + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.CodiceViaggi, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
            End Select

            ' Runs only after the loop has ended, setting the order by looking up the area of the
            ' tag named by entry 30350. An exception here is handled by the catch below like a
            ' failed open.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        Catch ex As Exception

            ' A positive Setting125 is taken as an open area; it is closed and set back to zero so
            ' a later caller does not see a stale handle.
            If Setting125 > 0 Then
                Apollo.ApolloAPI.sx_Close()
                Setting125 = 0
            End If

            Return False

        End Try

        ' Reached only when the loop ended normally and the order call did not throw.
        Return True

    End Function


    ''' <summary>
    ''' Same steps as RunPrimaryTagSync, applied to AppState.Fatture with lock entry 1266858 and
    ''' handle field Setting126.
    ''' </summary>
    Public Function RunSecondaryTagSync(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean

        Dim retryCount As Integer

        Try

            retryCount = 0
            ' Cleared before any attempt so the catch never closes a handle left over from an
            ' earlier call.
            Setting126 = 0

            Select Case mode

                Case StringTable.GetString2(70)
                    ' Append open, chosen when mode matches entry 70; attempts repeat while the
                    ' call returns True.
                    Do Until Not TryLockFileForAppend(AppState.Fatture, Setting126, _
                        StringTable.GetString2(1266858), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.Fatture + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.Fatture, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
                Case Else
                    ' Read open for every other mode, with identical retry, log and prompt
                    ' handling.
                    Do Until Not TryLockFileForRead(AppState.Fatture, Setting126, _
                        StringTable.GetString2(1266858), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.Fatture + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.Fatture, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
            End Select

            ' Uses the same tag entry as the other four functions, so all five files end up
            ' ordered by the same tag name.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        Catch ex As Exception

            ' Closes only when Setting126 shows an open handle, then clears it so later checks see
            ' no open area.
            If Setting126 > 0 Then
                Apollo.ApolloAPI.sx_Close()
                Setting126 = 0
            End If

            Return False

        End Try

        Return True

    End Function


    ''' <summary>
    ''' Same steps for AppState.FattureTicket, with lock entry 1266870 and handle field Setting127.
    ''' </summary>
    Public Function RunTertiaryTagSync(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean

        Dim retryCount As Integer

        Try

            retryCount = 0
            ' Reset before the attempts, keeping the catch check limited to what this call opened.
            Setting127 = 0

            Select Case mode

                Case StringTable.GetString2(70)
                    ' Append branch; each True return counts toward the _maxFailures round.
                    Do Until Not TryLockFileForAppend(AppState.FattureTicket, Setting127, _
                        StringTable.GetString2(1266870), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.FattureTicket + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.FattureTicket, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
                Case Else
                    ' Read branch; the same limit and reset apply, so a user choosing Retry gets
                    ' another full round of attempts.
                    Do Until Not TryLockFileForRead(AppState.FattureTicket, Setting127, _
                        StringTable.GetString2(1266870), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.FattureTicket + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.FattureTicket, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
            End Select

            ' The order step runs only after a False from the lock call has ended the loop.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        Catch ex As Exception

            ' Setting127 greater than zero marks an open handle that is closed before returning
            ' False.
            If Setting127 > 0 Then
                Apollo.ApolloAPI.sx_Close()
                Setting127 = 0
            End If

            Return False

        End Try

        Return True

    End Function


    ''' <summary>
    ''' Same steps for AppState.FattureDaCrm, with lock entry 1266882 and handle field Setting128.
    ''' </summary>
    Public Function RunQuaternaryTagSync(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean

        Dim retryCount As Integer

        Try

            retryCount = 0
            ' Cleared first, so a failure before the open cannot trigger a close for an earlier
            ' handle.
            Setting128 = 0

            Select Case mode
                Case StringTable.GetString2(70)
                    ' Append branch for a mode equal to entry 70; the loop ends on a False from
                    ' the call.
                    Do Until Not TryLockFileForAppend(AppState.FattureDaCrm, Setting128, _
                        StringTable.GetString2(1266882), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.FattureDaCrm + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.FattureDaCrm, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
                Case Else
                    Do Until Not TryLockFileForRead(AppState.FattureDaCrm, Setting128, _
                        StringTable.GetString2(1266882), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.FattureDaCrm + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.FattureDaCrm, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
            End Select

            ' The tag lookup and the order step share the try block, so a failure in either
            ' returns False.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        Catch ex As Exception

            ' Closes the area only if the handle was set, then clears Setting128.
            If Setting128 > 0 Then
                Apollo.ApolloAPI.sx_Close()
                Setting128 = 0
            End If

            Return False

        End Try

        Return True

    End Function


    ''' <summary>
    ''' Same steps for AppState.DocComFiltrati, with lock entry 1266894 and handle field Setting129.
    ''' </summary>
    Public Function RunQuinaryTagSync(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean

        Dim retryCount As Integer

        Try

            retryCount = 0
            ' Reset before any open attempt, as in the other four functions.
            Setting129 = 0

            Select Case mode
                Case StringTable.GetString2(70)
                    ' Append branch; when askUser is False, the round after the limit ends with a
                    ' return of False.
                    Do Until Not TryLockFileForAppend(AppState.DocComFiltrati, Setting129, _
                        StringTable.GetString2(1266894), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.DocComFiltrati + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.DocComFiltrati, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
                Case Else
                    ' Read branch, used for the empty default mode and any mode other than entry
                    ' 70.
                    Do Until Not TryLockFileForRead(AppState.DocComFiltrati, Setting129, _
                        StringTable.GetString2(1266894), "", 0)
                        retryCount = retryCount + 1
                        If retryCount > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.DocComFiltrati + _
                                StringTable.GetString2(1264562) + _maxFailures.ToString & Environment.NewLine, True, "")
                            retryCount = 0
                            If askUser Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.DocComFiltrati, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, _
                                    StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If

                    Loop
            End Select

            ' Sets the order from the shared tag entry 30350 once the file is open.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        Catch ex As Exception

            ' Closes the area only when Setting129 holds a positive handle, then sets it to zero.
            If Setting129 > 0 Then
                Apollo.ApolloAPI.sx_Close()
                Setting129 = 0
            End If

            Return False

        End Try

        ' True means the loop ended and the order was set without an exception.
        Return True

    End Function


End Module
End Namespace
