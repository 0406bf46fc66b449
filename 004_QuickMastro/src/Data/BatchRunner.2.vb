' Each public function opens one resource, named by a value held in SessionState.AppState, with
' either an append lock or a read lock chosen by the mode argument. It keeps retrying while the
' lock helper returns True. The five functions share one shape, each with its own module-level
' cursor field and its own string table label. After more than _maxFailures consecutive retries, a
' log entry is written and the user may be prompted; when askUser is False the function returns
' False instead. After the loop, four of them call sx_SetOrder on the result of sx_TagArea,
' RunUnorderedBatch does not, and any exception closes the area if its cursor is above zero and
' returns False.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Cursor for the area used by RunOrderedPageBatch; the code treats a value above zero as an
    ''' open area that sx_Close must release, and sets it back to 0 both on entry and after that
    ''' cleanup.
    ''' </summary>
    Public ThirdCursor2 As Short

    ''' <summary>
    ''' Returns True once the lock loop ends and the order step completes, and False if it gives up
    ''' or hits an exception; mode picks append locking when it equals string table entry 70 and
    ''' read locking for any other value.
    ''' </summary>
    Public Function RunOrderedPageBatch(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean
        Try
            ' Cleared before the first attempt so that the catch block's above-zero check reflects
            ' only what happens during this call.
            ThirdCursor2 = 0
            ' Counts consecutive True results from the lock helper; it only grows inside the loop
            ' and drops back to 0 each time the limit is crossed.
            Dim attempts As Integer = 0

            If mode = Resources2.StringTable.GetString2(70) Then
                ' The body runs each time the helper returns True, and the loop ends only when it
                ' returns False. Each try passes the same cursor field and label. Example: if
                ' _maxFailures were 3, the first three True results only raise attempts, and the
                ' fourth (attempts = 4) enters the limit block.
                While TryLockFileForAppend(SessionState.AppState.ReportDestinationText, ThirdCursor2, Resources2.StringTable.GetString2(1264742), "", 0)
                    attempts += 1
                    ' attempts is reset once past the limit, so each retry round logs an entry
                    ' and prompts again only after another _maxFailures + 1 attempts.
                    If attempts > _maxFailures Then
                        ' The log line joins a string table prefix, the resource value being
                        ' locked, a second string table piece and the limit, and ends with a
                        ' newline.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportDestinationText & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            ' Only a Cancel result closes every area through sx_CloseAll and ends
                            ' the application; any other result leaves the loop running for
                            ' another round. The style is an Or of several MsgBoxStyle flags, so
                            ' the buttons shown depend on how those bits combine.
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportDestinationText, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' With askUser False, the first limit crossing ends the call with
                            ' False and leaves ThirdCursor2 as the helper left it; the catch
                            ' cleanup does not run on this path.
                            Return False
                        End If
                    End If
                End While
            Else
                ' Same retry, log and prompt pattern as the append branch, but with
                ' TryLockFileForRead, and the attempts reset works the same way.
                While TryLockFileForRead(SessionState.AppState.ReportDestinationText, ThirdCursor2, Resources2.StringTable.GetString2(1264742), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportDestinationText & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportDestinationText, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' Reached only after the loop ends without a return. sx_TagArea receives a fixed
            ' string table entry, and its result is passed to sx_SetOrder; an exception from
            ' either call still reaches the catch below.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' sx_Close is called with no cursor argument here; the check only decides whether it
            ' is called at all.
            If ThirdCursor2 > 0 Then
                sx_Close()
                ThirdCursor2 = 0
            End If
            ' Each exception is reported only as False; ex is neither logged nor rethrown.
            Return False
        End Try

        ' True here means the lock loop ended and sx_SetOrder returned without throwing.
        Return True
    End Function

    ''' <summary>
    ''' Same locking loop over SessionState.AppState.ReportKeyColumn with SecondCursor2, but it ends
    ''' at the loop: no sx_SetOrder call follows, so True means only that locking finished.
    ''' </summary>
    Public Function RunUnorderedBatch(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean
        Try
            ' Reset for the same reason as in RunOrderedPageBatch, so the catch block judges only
            ' this call's cursor.
            SecondCursor2 = 0
            Dim attempts As Integer = 0

            ' As elsewhere, equality with string table entry 70 selects append locking, and every
            ' other mode value uses read locking.
            If mode = Resources2.StringTable.GetString2(70) Then
                While TryLockFileForAppend(SessionState.AppState.ReportKeyColumn, SecondCursor2, Resources2.StringTable.GetString2(426702), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportKeyColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportKeyColumn, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read branch repeats the same limit handling against ReportKeyColumn and the
                ' same label as the append branch.
                While TryLockFileForRead(SessionState.AppState.ReportKeyColumn, SecondCursor2, Resources2.StringTable.GetString2(426702), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportKeyColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportKeyColumn, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Same give-up path as the append branch: the log is written and
                            ' attempts is reset, then the call returns False without prompting.
                            Return False
                        End If
                    End If
                End While
            End If
        Catch ex As Exception
            ' Cleanup mirrors the other functions but checks and clears SecondCursor2.
            If SecondCursor2 > 0 Then
                sx_Close()
                SecondCursor2 = 0
            End If
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same shape as RunOrderedPageBatch, applied to SessionState.AppState.ReportFilterText with
    ''' FirstCursor2 and its own label, followed by the shared sx_SetOrder step.
    ''' </summary>
    Public Function RunOrderedItemBatch(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean
        Try
            FirstCursor2 = 0
            Dim attempts As Integer = 0

            If mode = Resources2.StringTable.GetString2(70) Then
                ' Each function passes its own string table label to the lock helper; this one
                ' differs from the labels used for the page, key, group and set resources.
                While TryLockFileForAppend(SessionState.AppState.ReportFilterText, FirstCursor2, Resources2.StringTable.GetString2(1264750), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportFilterText & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportFilterText, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(SessionState.AppState.ReportFilterText, FirstCursor2, Resources2.StringTable.GetString2(1264750), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportFilterText & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportFilterText, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' Uses the same tag string entry as the other ordered functions before calling
            ' sx_SetOrder.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Checks FirstCursor2 only, so cleanup here never depends on another function's
            ' cursor.
            If FirstCursor2 > 0 Then
                sx_Close()
                FirstCursor2 = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same pattern for SessionState.AppState.ReportValueColumn, tracked in FourthCursor2.
    ''' </summary>
    Public Function RunOrderedGroupBatch(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean
        Try
            FourthCursor2 = 0
            Dim attempts As Integer = 0

            If mode = Resources2.StringTable.GetString2(70) Then
                ' When askUser is True and the user never chooses Cancel, retries have no upper
                ' bound, because attempts is reset after each prompt.
                While TryLockFileForAppend(SessionState.AppState.ReportValueColumn, FourthCursor2, Resources2.StringTable.GetString2(1223828), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportValueColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportValueColumn, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If

                    End If
                End While
            Else
                ' Read locking on the same value and label; the limit, log and prompt steps match
                ' the append branch.
                While TryLockFileForRead(SessionState.AppState.ReportValueColumn, FourthCursor2, Resources2.StringTable.GetString2(1223828), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportValueColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportValueColumn, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While

            End If
            ' Order step shared with the other ordered functions; it runs only when one of the two
            ' loops ended normally.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Clears FourthCursor2 after closing so that a later call starts from a known zero
            ' state.
            If FourthCursor2 > 0 Then
                sx_Close()
                FourthCursor2 = 0
            End If
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same pattern for SessionState.AppState.ReportSortText, tracked in FifthCursor2.
    ''' </summary>
    Public Function RunOrderedSetBatch(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean
        Try
            FifthCursor2 = 0
            Dim attempts As Integer = 0

            If mode = Resources2.StringTable.GetString2(70) Then
                ' Each True result adds one to attempts; a False result ends the wait and moves on
                ' to the order step.
                While TryLockFileForAppend(SessionState.AppState.ReportSortText, FifthCursor2, Resources2.StringTable.GetString2(1264758), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportSortText & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportSortText, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(SessionState.AppState.ReportSortText, FifthCursor2, Resources2.StringTable.GetString2(1264758), "", 0)
                    attempts += 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportSortText & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        attempts = 0
                        If askUser Then
                            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportSortText, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Without askUser, the first limit crossing returns False after one
                            ' log entry.
                            Return False
                        End If
                    End If
                End While
            End If
            ' Final step, identical to the other ordered functions.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes only when FifthCursor2 is above zero, then resets it.
            If FifthCursor2 > 0 Then
                sx_Close()
                FifthCursor2 = 0
            End If
            Return False
        End Try

        Return True
    End Function
End Module
End Namespace
