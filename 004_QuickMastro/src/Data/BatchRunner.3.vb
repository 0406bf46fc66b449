' Opens five report column tables through the Apollo API, one function per table, each keeping its
' work-area state in a module field. Every function uses the same retry loop: the append-lock or
' read-lock helper is called until it stops returning True. When failures pass _maxFailures, the
' caller either gets False at once or sees a Retry/Cancel prompt, and Cancel closes all tables and
' exits the application. After a successful loop, most of the functions also set the active index
' order. Any exception closes the partly opened area and returns False.
Imports Resources2.StringTable
Imports SessionState
Imports AmountTools


Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Work-area state for the text column table; OpenReportTextColumnTable zeroes it before each
    ''' attempt and tests it for a positive value in its error handler.
    ''' </summary>
    Public ReportTextColumnArea As Short
    ''' <summary>
    ''' Returns True once the table is open and its order is set. Returns False when the failure
    ''' limit is hit with bMessage False, or when an exception occurs. With bMessage True it never
    ''' returns False from the limit; it keeps retrying until the user cancels, which ends the
    ''' application.
    ''' </summary>
    Function OpenReportTextColumnTable(Optional ByVal AliasStampa As String = "", Optional ByVal bMessage As Boolean = True) As Boolean

        Try

            ' Clearing the field first means the error handler reacts only to a value set during
            ' this call, not to one left over from an earlier open.
            ReportTextColumnArea = 0
            Dim i As Integer = 0

            ' The choice depends on whether AliasStampa matches string-table entry 70. A match
            ' uses the append-lock helper; any other value uses the read-lock helper. Both
            ' branches then follow the same retry rules.
            If AliasStampa = GetString2(70) Then

                ' The loop repeats while the helper returns True and ends on the first False. The
                ' counter only limits how often the failure handling below runs; it does not stop
                ' the loop by itself.
                While TryLockFileForAppend(AppState.ReportTextColumn, ReportTextColumnArea, GetString2(1264766), "", 0) = True
                    i += 1
                    ' Example: with _maxFailures at 3, the fourth consecutive True from the helper
                    ' makes i equal 4. That attempt writes the log line and then either prompts
                    ' the user or returns.
                    If i > _maxFailures Then
                        Call AppHelpers.WriteLog(GetString2(1264684) + AppState.ReportTextColumn + GetString2(1264562) + _maxFailures.ToString() + System.Environment.NewLine, True, "")
                        ' Resetting the counter means that after Retry, the user is asked again
                        ' only after another full run of failures, not on every further attempt.
                        i = 0
                        If bMessage = True Then
                            ' Choosing Retry lets the While loop call the helper again. Choosing
                            ' Cancel closes every open Apollo area before the application exits,
                            ' so no table is left open.
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportTextColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' With prompts turned off, the caller decides what to do after a lock
                            ' failure. Nothing is closed here.
                            Return False
                        End If
                    End If
                End While
            Else
                ' This read-lock branch mirrors the append branch above, with the same counter,
                ' log, reset and prompt steps.
                While TryLockFileForRead(AppState.ReportTextColumn, ReportTextColumnArea, GetString2(1264766), "", 0) = True
                    i += 1
                    If i > _maxFailures Then
                        Call AppHelpers.WriteLog(GetString2(1264684) + AppState.ReportTextColumn + GetString2(1264562) + _maxFailures.ToString() + System.Environment.NewLine, True, "")
                        i = 0
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportTextColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While

            End If
            ' Runs only after a successful lock. It looks up the order number of the tag named by
            ' string-table entry 30350 and makes it the active order. An exception here is handled
            ' by the Catch block.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            ' A positive area value means there is an area to close. sx_Close is given no area
            ' argument, so it acts on whichever area is current at the time of the exception.
            If ReportTextColumnArea > 0 Then
                Call Apollo.ApolloAPI.sx_Close()
                ReportTextColumnArea = 0
            End If
            Return False
        End Try

        ' Reached only after the loop ended normally and the order was set without an exception.
        Return True

    End Function

    ''' <summary>
    ''' Same steps and rules as OpenReportTextColumnTable, for the table behind AppState.ReportCodeColumn.
    ''' Its state lives in LastIndexFourth.
    ''' </summary>
    Function OpenReportCodeColumnTable(Optional ByVal AliasStampa As String = "", Optional ByVal bMessage As Boolean = True) As Boolean

        Try

            ' The lock helper and the error handler both work with this shared field, so zeroing
            ' it first keeps a stale value from a previous open from affecting this call.
            LastIndexFourth = 0
            Dim i As Integer = 0

            If AliasStampa = GetString2(70) Then

                ' The third argument, string-table entry 1264784, is the only lock argument that
                ' differs from the text-column version apart from the table path and the state
                ' field.
                While TryLockFileForAppend(AppState.ReportCodeColumn, LastIndexFourth, GetString2(1264784), "", 0) = True
                    i += 1
                    If i > _maxFailures Then
                        Call AppHelpers.WriteLog(GetString2(1264684) + AppState.ReportCodeColumn + GetString2(1264562) + _maxFailures.ToString() + System.Environment.NewLine, True, "")
                        i = 0
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportCodeColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(AppState.ReportCodeColumn, LastIndexFourth, GetString2(1264784), "", 0) = True
                    i += 1
                    If i > _maxFailures Then
                        Call AppHelpers.WriteLog(GetString2(1264684) + AppState.ReportCodeColumn + GetString2(1264562) + _maxFailures.ToString() + System.Environment.NewLine, True, "")
                        i = 0
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportCodeColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While

            End If
            ' Uses the same tag lookup as the other tables (entry 30350), so this table gets the
            ' same order name after opening.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            If LastIndexFourth > 0 Then
                Call Apollo.ApolloAPI.sx_Close()
                LastIndexFourth = 0
            End If
            Return False
        End Try

        ' True means the lock loop finished and the order was set.
        Return True

    End Function

    ''' <summary>
    ''' Same retry rules as OpenReportTextColumnTable, for AppState.ReportDateColumn, with the differences
    ''' noted at the limit check and the final return.
    ''' </summary>
    Function OpenReportDateColumnTable(Optional ByVal AliasStampa As String = "", Optional ByVal bMessage As Boolean = True) As Boolean

        Try

            ' This field is not declared among the fields shown above. The function resets it and
            ' tests it in the same way as the other tables do with their fields.
            ReportDateColumnArea = 0
            Dim i As Integer = 0

            If AliasStampa = GetString2(70) Then

                While TryLockFileForAppend(AppState.ReportDateColumn, ReportDateColumnArea, GetString2(1264774), "", 0) = True
                    i += 1
                    ' This function differs here: it writes no log and does not reset i. Example:
                    ' with _maxFailures at 3, the first prompt comes on the fourth failure, and
                    ' after Retry every further failure (i = 5, 6, and so on) prompts again.
                    If i > _maxFailures Then
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportDateColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read branch has the same no-log, no-reset handling as the append branch
                ' above.
                While TryLockFileForRead(AppState.ReportDateColumn, ReportDateColumnArea, GetString2(1264774), "", 0) = True
                    i += 1
                    If i > _maxFailures Then
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportDateColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
        Catch ex As Exception
            If ReportDateColumnArea > 0 Then
                Call Apollo.ApolloAPI.sx_Close()
                ReportDateColumnArea = 0
            End If
            Return False
        End Try

        ' No sx_SetOrder call comes before this return. The function reports success without
        ' changing the index order of the opened table.
        Return True

    End Function

    ''' <summary>
    ''' Same steps and rules as OpenReportTextColumnTable, for the table behind
    ''' AppState.ReportQuantityColumn. Its state lives in LastIndexThird.
    ''' </summary>
    Function OpenReportQuantityColumnTable(Optional ByVal AliasStampa As String = "", Optional ByVal bMessage As Boolean = True) As Boolean

        Try

            ' The quantity table keeps its work-area state in LastIndexThird, so other code that
            ' reads that field sees the value set by this open.
            LastIndexThird = 0
            Dim i As Integer = 0

            If AliasStampa = GetString2(70) Then

                ' String-table entry 1180200 is the lock argument for this table. Changing it
                ' affects only this function's lock calls.
                While TryLockFileForAppend(AppState.ReportQuantityColumn, LastIndexThird, GetString2(1180200), "", 0) = True
                    i += 1
                    If i > _maxFailures Then
                        Call AppHelpers.WriteLog(GetString2(1264684) + AppState.ReportQuantityColumn + GetString2(1264562) + _maxFailures.ToString() + System.Environment.NewLine, True, "")
                        i = 0
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportQuantityColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(AppState.ReportQuantityColumn, LastIndexThird, GetString2(1180200), "", 0) = True
                    i += 1
                    If i > _maxFailures Then
                        Call AppHelpers.WriteLog(GetString2(1264684) + AppState.ReportQuantityColumn + GetString2(1264562) + _maxFailures.ToString() + System.Environment.NewLine, True, "")
                        i = 0
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportQuantityColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While

            End If
            ' The order is set only after one of the two loops ends. The same tag entry 30350 is
            ' used as for the text, code and amount tables.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            If LastIndexThird > 0 Then
                Call Apollo.ApolloAPI.sx_Close()
                LastIndexThird = 0
            End If
            ' Exceptions from the lock helper, the tag lookup or the prompt all end up here. The
            ' caller receives False and the field ends at zero if it was positive.
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same steps and rules as OpenReportTextColumnTable, for the table behind AppState.ReportAmountColumn.
    ''' Its state lives in LastIndexFifth.
    ''' </summary>
    Function OpenReportAmountColumnTable(Optional ByVal AliasStampa As String = "", Optional ByVal bMessage As Boolean = True) As Boolean

        Try

            ' The amount table keeps its work-area state in LastIndexFifth. It is zeroed here and
            ' checked again in the Catch block.
            LastIndexFifth = 0
            Dim i As Integer = 0

            If AliasStampa = GetString2(70) Then

                ' String-table entry 314590 is the lock argument for the amount table, in both the
                ' append and read branches.
                While TryLockFileForAppend(AppState.ReportAmountColumn, LastIndexFifth, GetString2(314590), "", 0) = True
                    i += 1
                    If i > _maxFailures Then
                        Call AppHelpers.WriteLog(GetString2(1264684) + AppState.ReportAmountColumn + GetString2(1264562) + _maxFailures.ToString() + System.Environment.NewLine, True, "")
                        i = 0
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportAmountColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read branch keeps the log-and-reset rule, so the prompt reappears only after
                ' every further _maxFailures + 1 consecutive failures.
                While TryLockFileForRead(AppState.ReportAmountColumn, LastIndexFifth, GetString2(314590), "", 0) = True
                    i += 1
                    If i > _maxFailures Then
                        Call AppHelpers.WriteLog(GetString2(1264684) + AppState.ReportAmountColumn + GetString2(1264562) + _maxFailures.ToString() + System.Environment.NewLine, True, "")
                        i = 0
                        If bMessage = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(1264684) + AppState.ReportAmountColumn, vbRetryCancel + vbExclamation, GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While

            End If
            ' Runs only once a lock attempt has succeeded. It gives this table the same active
            ' order as its siblings.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
        Catch ex As Exception
            If LastIndexFifth > 0 Then
                Call Apollo.ApolloAPI.sx_Close()
                LastIndexFifth = 0
            End If
            Return False
        End Try

        ' Returned only after a successful lock and order setting. Every failure path above
        ' returns False or ends the application.
        Return True

    End Function
End Module

End Namespace
