' Five pass functions each open one table under its own alias (SkuH, MvmntH, MvmntB, MvmntD, DdtH)
' and keep its cursor in a module-level field that other code in the module can read. Every pass
' clears its cursor, then calls either the append helper or the read helper over and over for as
' long as that helper returns True. Once the repeats pass the shared _maxFailures limit, it either
' asks the user to retry or quit, or returns False. When the helper finally returns False, the
' pass sets the index order from tag area "R" and reports True. On an exception, a table is closed
' only if its cursor became non-zero.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports QuickMastro
Imports SessionState

Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Cursor for the MvmntB table. RunTertiaryOrderPass sets it to 0 before each attempt and again
    ''' after closing the table on an exception, so a non-zero value appears only after a successful
    ''' pass.
    ''' </summary>
    Public TertiaryPageCursor As Short

    ''' <summary>
    ''' Parameter a picks the helper: only the exact text "SKU" uses TryLockFileForAppend, and any
    ''' other value, including the empty default, uses TryLockFileForRead. Parameter c decides what
    ''' happens when the limit is passed: True prompts the user, False gives up and returns False.
    ''' </summary>
    Public Function RunPrimaryOrderPass(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try
            Dim n As Integer

            ' The cursor is cleared before the first attempt, so the exception handler's check for
            ' a value above 0 reflects only a cursor set during this call.
            PrimaryPageCursor = 0
            n = 0
            If a = "SKU" Then
                ' The loop repeats while the helper returns True and ends on the first False.
                ' Every repeat adds one to n, and nothing waits between tries.
                Do While TryLockFileForAppend(AppState.SkuHeaderTableName, PrimaryPageCursor, "SkuH", "", 0)
                    n = n + 1
                    ' The limit is passed when n exceeds _maxFailures. For example, with
                    ' _maxFailures = 3 the fourth repeat logs and escalates. Because n then drops
                    ' to 0, the next escalation comes after another four repeats.
                    If n > _maxFailures Then
                        AppHelpers.WriteLog("Record " + AppState.SkuHeaderTableName + " locked by Area <" + _maxFailures.ToString + ">" + System.Environment.NewLine, True, "")
                        n = 0
                        If c Then
                            ' Style 53 is vbRetryCancel (5) plus vbExclamation (48). Cancel closes
                            ' every table and ends the application. Retry, or any other answer,
                            ' returns to the loop with n at 0.
                            If MsgBoxOverrides.MsgBox("Record " + AppState.SkuHeaderTableName, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else

                            ' Without a prompt the pass returns False at once. The log entry above
                            ' has already been written, and the cursor is left as the helper set
                            ' it.
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Same counting, logging and prompting as the append branch above, but it retries
                ' the read helper instead.
                Do While TryLockFileForRead(AppState.SkuHeaderTableName, PrimaryPageCursor, "SkuH", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        AppHelpers.WriteLog("Record " + AppState.SkuHeaderTableName + " locked by Area <" + _maxFailures.ToString + ">" + System.Environment.NewLine, True, "")
                        n = 0
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.SkuHeaderTableName, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else

                            Return False
                        End If
                    End If
                Loop
            End If

            ' Runs only after the loop ends, so the order from tag area "R" is set on the table
            ' just opened. If this throws, the handler below closes that table.
            sx_SetOrder(sx_TagArea("R"))

            Return True
        Catch ex As Exception

            ' Only a cursor above 0 leads to sx_Close, so a failure before any table was opened
            ' closes nothing. The exception itself is swallowed, and callers see only False.
            If PrimaryPageCursor > 0 Then
                sx_Close()
                PrimaryPageCursor = 0
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same steps as RunPrimaryOrderPass for the movement header, with two differences. There is no
    ''' log entry and the count is never reset, so once past the limit every further failure prompts
    ''' again. On any exception the table is closed if it was opened and the function returns False.
    ''' </summary>
    Public Function RunSecondaryOrderPass(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try
            Dim n As Integer

            SecondaryPageCursor = 0
            n = 0
            If a = "SKU" Then
                ' Parameters a and c work as in the SKU-header pass. Because n is not reset here,
                ' c = False returns False on the first repeat past the limit.
                Do While TryLockFileForAppend(AppState.ReportExtraColumnF, SecondaryPageCursor, "MvmntH", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.ReportExtraColumnF, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnF, SecondaryPageCursor, "MvmntH", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.ReportExtraColumnF, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            ' The success return sits after the Try block. Any Return False inside the loop or the
            ' handler leaves before it, so it is reached only when the order call completes.
            sx_SetOrder(sx_TagArea("R"))
        Catch ex As Exception
            If SecondaryPageCursor > 0 Then
                sx_Close()
                SecondaryPageCursor = 0
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' The movement-body counterpart of the SKU-header pass. It keeps TertiaryPageCursor, logs and
    ''' resets n at the limit, and returns True from inside the Try.
    ''' </summary>
    Public Function RunTertiaryOrderPass(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try
            Dim n As Integer

            TertiaryPageCursor = 0
            n = 0
            If a = "SKU" Then
                Do While TryLockFileForAppend(AppState.MovementBodyTableName, TertiaryPageCursor, "MvmntB", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        AppHelpers.WriteLog("Record " + AppState.MovementBodyTableName + " locked by Area <" + _maxFailures.ToString + ">" + System.Environment.NewLine, True, "")
                        ' Resetting n means that, with c True, the user is asked again after each
                        ' further _maxFailures + 1 repeats rather than on every repeat.
                        n = 0
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.MovementBodyTableName, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else

                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.MovementBodyTableName, TertiaryPageCursor, "MvmntB", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        AppHelpers.WriteLog("Record " + AppState.MovementBodyTableName + " locked by Area <" + _maxFailures.ToString + ">" + System.Environment.NewLine, True, "")
                        n = 0
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.MovementBodyTableName, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else

                            Return False
                        End If
                    End If
                Loop
            End If

            sx_SetOrder(sx_TagArea("R"))

            Return True
        Catch ex As Exception

            ' The exception path clears TertiaryPageCursor after closing, so a caller that finds
            ' it at 0 knows no MvmntB table remains open from this pass.
            If TertiaryPageCursor > 0 Then
                sx_Close()
                TertiaryPageCursor = 0
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The pass for the table named by AppState.ReportExtraColumnH under alias MvmntD. It follows
    ''' the same steps and limits as the SKU-header pass and keeps QuaternaryPageCursor.
    ''' </summary>
    Public Function RunQuaternaryOrderPass(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try
            Dim n As Integer

            QuaternaryPageCursor = 0
            n = 0
            If a = "SKU" Then
                Do While TryLockFileForAppend(AppState.ReportExtraColumnH, QuaternaryPageCursor, "MvmntD", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        AppHelpers.WriteLog("Record " + AppState.ReportExtraColumnH + " locked by Area <" + _maxFailures.ToString + ">" + System.Environment.NewLine, True, "")
                        ' As in the other logging passes, n returns to 0 before the prompt, so a
                        ' Retry answer starts a fresh count of _maxFailures + 1 repeats.
                        n = 0
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.ReportExtraColumnH, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else

                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnH, QuaternaryPageCursor, "MvmntD", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        AppHelpers.WriteLog("Record " + AppState.ReportExtraColumnH + " locked by Area <" + _maxFailures.ToString + ">" + System.Environment.NewLine, True, "")
                        n = 0
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.ReportExtraColumnH, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else

                            Return False
                        End If
                    End If
                Loop
            End If

            sx_SetOrder(sx_TagArea("R"))

            Return True
        Catch ex As Exception

            If QuaternaryPageCursor > 0 Then
                sx_Close()
                QuaternaryPageCursor = 0
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The pass for the table named by AppState.DdtHeaderTableName under alias DdtH. It keeps
    ''' QuinaryPageCursor and handles the limit, the prompt and exceptions in the same way as the
    ''' SKU-header pass.
    ''' </summary>
    Public Function RunQuinaryOrderPass(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try
            Dim n As Integer

            QuinaryPageCursor = 0
            n = 0
            If a = "SKU" Then
                Do While TryLockFileForAppend(AppState.DdtHeaderTableName, QuinaryPageCursor, "DdtH", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        AppHelpers.WriteLog("Record " + AppState.DdtHeaderTableName + " locked by Area <" + _maxFailures.ToString + ">" + System.Environment.NewLine, True, "")
                        n = 0
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.DdtHeaderTableName, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else

                            ' With c False, this returns False on the first repeat past the limit,
                            ' after writing the log entry but without closing anything.
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.DdtHeaderTableName, QuinaryPageCursor, "DdtH", "", 0)
                    n = n + 1
                    If n > _maxFailures Then
                        AppHelpers.WriteLog("Record " + AppState.DdtHeaderTableName + " locked by Area <" + _maxFailures.ToString + ">" + System.Environment.NewLine, True, "")
                        n = 0
                        If c Then
                            If MsgBoxOverrides.MsgBox("Record " + AppState.DdtHeaderTableName, 53, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else

                            Return False
                        End If
                    End If
                Loop
            End If

            sx_SetOrder(sx_TagArea("R"))

            Return True
        Catch ex As Exception

            ' As in each pass, the table is closed only when the cursor is above 0, and the cursor
            ' is then set back to 0 before returning False.
            If QuinaryPageCursor > 0 Then
                sx_Close()
                QuinaryPageCursor = 0
            End If
            Return False
        End Try
    End Function

End Module
End Namespace
