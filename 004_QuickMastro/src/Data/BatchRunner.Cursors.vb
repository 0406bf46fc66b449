' Opens the batch run's temporary tables, each under a fixed alias with its handle kept in a
' module-level field, and then selects the index order tagged EE_TP. Each Open…Table function
' keeps calling a lock helper until it reports success, counts failures against _maxFailures, and
' then either asks the user to retry or quit or, when prompting is off, gives up with False.
' AcquireOrderLock opens its table straight through sx_Use and prompts after every failure, with
' no counter. A mode argument of "TP" chooses the append path, or open mode 2; any other value,
' the empty default included, chooses the read path, or mode 1.
Imports QuickMastro
Imports SessionState
Imports AmountTools

Namespace Data
Partial Module BatchRunner


    ''' <summary>
    ''' Opens the table named by ReportExtraColumnAO under alias APP_TP. When a is "TP" it uses the
    ''' append lock, otherwise the read lock. When c is False, hitting the limit returns False
    ''' instead of asking the user; an exception also returns False; every other path returns True.
    ''' </summary>
    Public Function OpenReportExtraColumnAOTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
        ' The whole open sits inside Try, so an exception from a lock helper, the dialog or
        ' sx_SetOrder makes the function return False rather than propagate.
        Try

            ' PrimaryCursor is cleared before the attempts and then handed to the lock helper
            ' together with the alias APP_TP.
            PrimaryCursor = 0
            ' Failure counter for this call only; it is never reset here, so once it passes
            ' _maxFailures it stays past it.
            Dim b As Integer = 0

            ' Only the exact value "TP" takes the append-lock branch; the read branch below has
            ' the same structure and differs only in which helper it calls.
            If a = "TP" Then
                ' The loop runs while the helper returns True and falls through once it returns
                ' False, which the function treats as a successful open.
                Do While TryLockFileForAppend(AppState.ReportExtraColumnAO, PrimaryCursor, "APP_TP", "", 0)
                    b += 1
                    ' Worked trace with _maxFailures = 3: failures 1 to 3 retry silently, and the
                    ' fourth makes b = 4, which is over the limit. Because b is not reset, every
                    ' later failure also lands here.
                    If b > _maxFailures Then
                        ' When c is True the user decides. Retry simply lets the loop call the
                        ' helper again, and since b is still over the limit, the next failure
                        ' prompts again.
                        If c Then
                            ' The dialog title comes from resource string 1720, and the message
                            ' appends the table path so the user can see which file is stuck.
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAO, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                ' On Cancel, every open table is closed through sx_CloseAll before
                                ' ExitApplication is called.
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' With c False there is no dialog: the first failure past the limit
                            ' ends the attempt with False, and the open is left unfinished.
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnAO, PrimaryCursor, "APP_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAO, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            ' Reached only after a successful open. It looks up the tag named EE_TP and makes it
            ' the active order.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("EE_TP"))

        Catch ex As Exception
            Return False
        End Try

        ' Reached only when the loop ended without an exception and without an early False.
        Return True
    End Function


    ''' <summary>
    ''' Same pattern as OpenReportExtraColumnAOTable, for ReportExtraColumnAR under alias EE4_TP.
    ''' </summary>
    Public Function OpenReportExtraColumnARTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try

            ' ReportExtraColumnARArea is the handle field for this table, cleared before the
            ' attempts in the same way as PrimaryCursor.
            ReportExtraColumnARArea = 0
            Dim b As Integer = 0

            If a = "TP" Then
                Do While TryLockFileForAppend(AppState.ReportExtraColumnAR, ReportExtraColumnARArea, "EE4_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAR, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnAR, ReportExtraColumnARArea, "EE4_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAR, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("EE_TP"))

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Opens ReportExtraColumnAQ under alias APP_TP through sx_Use, storing the result in
    ''' Setting68. It repeats until Setting68 is nonzero, prompting after each failure, and then
    ''' selects the EE_TP order.
    ''' </summary>
    Public Sub AcquireOrderLock(Optional a As String = "")

        ' There is no failure counter here: every failed sx_Use shows the dialog at once, and the
        ' loop only ends on success or after the Cancel exit path.
        Do
            Dim c As Boolean
            Dim d As String = AppState.ReportExtraColumnAQ

            ' With "TP" it queries IsFileLocked on the path; otherwise it calls
            ' WaitForFileAccessible. Either way the result goes into c, which the rest of the loop
            ' never reads.
            If a = "TP" Then
                c = IsFileLocked(d, False)
            Else
                c = WaitForFileAccessible(d)
            End If

            ' The third sx_Use argument is 2 for "TP" and 1 otherwise, and the last argument is 3
            ' on both paths.
            If a = "TP" Then
                Setting68 = Apollo.ApolloAPI.sx_Use(AppState.ReportExtraColumnAQ, "APP_TP", 2, 3)
            Else
                Setting68 = Apollo.ApolloAPI.sx_Use(AppState.ReportExtraColumnAQ, "APP_TP", 1, 3)
            End If

            ' Setting68 is tested as a Boolean, so any nonzero value returned by sx_Use counts as
            ' opened and ends the loop.
            If Setting68 Then Exit Do
            ' Unlike the Open…Table functions, this message reports that the temporary table could
            ' not be created.
            If MsgBox("Impossibile creare tabella temporanea " & AppState.ReportExtraColumnAQ,
                     MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Apollo.ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
            End If

        Loop

        ' Reached only after sx_Use succeeded, because the loop exits nowhere else.
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("EE_TP"))

    End Sub


    ''' <summary>
    ''' Same pattern as OpenReportExtraColumnAOTable, for ReportExtraColumnAS under alias APP2_TP, storing
    ''' the handle in ReportExtraColumnASArea.
    ''' </summary>
    Public Function OpenReportExtraColumnASTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try

            ' Handle field for alias APP2_TP, cleared before the lock attempts.
            ReportExtraColumnASArea = 0
            Dim b As Integer = 0

            If a = "TP" Then
                Do While TryLockFileForAppend(AppState.ReportExtraColumnAS, ReportExtraColumnASArea, "APP2_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAS, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnAS, ReportExtraColumnASArea, "APP2_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAS, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("EE_TP"))

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Same pattern, for ReportExtraColumnAP under alias QUE_TP. It differs in two ways: it logs
    ''' each time the limit is reached, and it closes the opened table on an exception.
    ''' </summary>
    Public Function OpenReportExtraColumnAPTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try

            ' QuaternaryCursor starts at 0, so in the exception handler a value above 0 means an
            ' attempt set a handle.
            QuaternaryCursor = 0
            Dim b As Integer = 0

            If a = "TP" Then
                Do While TryLockFileForAppend(AppState.ReportExtraColumnAP, QuaternaryCursor, "QUE_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        ' Each time the limit is crossed, the path and the limit value are written
                        ' to the log before any dialog appears.
                        AppHelpers.WriteLog("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAP & " rigaElab: " & _maxFailures.ToString & Environment.NewLine, True, "")
                        ' Resetting b means the next prompt or False needs another full run of
                        ' failures: with _maxFailures = 3, the prompts come on failures 4, 8, 12
                        ' and so on.
                        b = 0
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAP, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnAP, QuaternaryCursor, "QUE_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        AppHelpers.WriteLog("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAP & " rigaElab: " & _maxFailures.ToString & Environment.NewLine, True, "")
                        b = 0
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAP, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("EE_TP"))

        Catch ex As Exception
            ' Only when a handle was set does it call sx_Close and clear QuaternaryCursor, so a
            ' caller that sees False does not find a stale handle in the field.
            If QuaternaryCursor > 0 Then
                Apollo.ApolloAPI.sx_Close()
                QuaternaryCursor = 0
            End If
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Same pattern as OpenReportExtraColumnAOTable, for ReportExtraColumnAT under alias EE3_TP.
    ''' </summary>
    Public Function OpenReportExtraColumnATTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
        Try

            ' Handle field for alias EE3_TP, cleared before the lock attempts.
            ReportExtraColumnATArea = 0
            Dim b As Integer = 0

            If a = "TP" Then
                Do While TryLockFileForAppend(AppState.ReportExtraColumnAT, ReportExtraColumnATArea, "EE3_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAT, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnAT, ReportExtraColumnATArea, "EE3_TP", "", 0)
                    b += 1
                    If b > _maxFailures Then
                        If c Then
                            If MsgBox("Raggiunto limite di lock disponibili. " & AppState.ReportExtraColumnAT, MsgBoxStyle.Exclamation Or MsgBoxStyle.RetryCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If

            ' The order set here is the EE_TP tag, the same tag every function in this module
            ' selects.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("EE_TP"))

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

End Module
End Namespace
