' Five functions open report tables under a lock with the same retry loop. Each one is tied to a
' table path in AppState and a module-level area variable, and passes its own StringTable entry to
' the lock call. The shared _maxFailures limit sets how many failed attempts make up one round
' before the code logs the failure and then either asks the user or gives up. A successful lock is
' followed by setting the index order from one shared tag string. Each function zeroes its area
' variable first, so its catch handler closes only an area opened during that call.
Imports Apollo
Imports Resources2
Imports AmountTools
Imports SessionState

Namespace Data
Partial Module BatchRunner
    ''' <summary>
    ''' Locks the table named by AppState.ReportOwnerColumn into ReportOwnerColumnArea, retrying until the
    ''' lock succeeds or the prompt is cancelled. With myshowerror False it gives up after the first
    ''' round of failures. Returns False on that silent give-up or on any exception.
    ''' </summary>
    Public Function OpenReportOwnerColumnTable(Optional ByVal MyTagName As String = "", Optional ByVal myshowerror As Boolean = True) As Boolean
        ' Any exception from the lock calls, the dialog or the order step reaches the catch. The
        ' catch calls sx_Close and resets the area only when ReportOwnerColumnArea is positive,
        ' then returns False.
        Try
            ' The area is zeroed before any lock attempt, so the catch's greater-than-zero test
            ' cannot act on an area left over from an earlier call.
            ReportOwnerColumnArea = 0
            ' Counts the True results of the lock call within the current round. It is reset
            ' whenever a round ends with a log entry.
            Dim mynumtry As Integer = 0
            If MyTagName = StringTable.GetString2(70) Then
                ' The loop repeats while the lock call returns True and moves on to the order step
                ' as soon as it returns False. The call receives the table path, this table's area
                ' variable, a per-table string, an empty string and 0.
                Do While TryLockFileForAppend(AppState.ReportOwnerColumn, ReportOwnerColumnArea, StringTable.GetString2(1264874), "", 0) = True
                    mynumtry += 1
                    ' Worked example: if _maxFailures were 3, the first three True results raise
                    ' the count to 3 with no action. The fourth makes it 4, which is greater than
                    ' 3, so the failure is logged with the path and the limit.
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportOwnerColumn & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        ' Resetting the count lets a Retry answer start a full new round of
                        ' _maxFailures attempts before the next log entry and prompt.
                        mynumtry = 0
                        If myshowerror = True Then
                            ' Cancel calls sx_CloseAll and then exits the application. Any other
                            ' answer leaves the If, and the loop tries to lock again.
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportOwnerColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            ' This is the silent give-up. It returns False after the first logged
                            ' round, without setting the index order.
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Only the lock call differs from the append branch. The counting, logging, prompt
                ' and give-up rules are the same.
                Do While TryLockFileForRead(AppState.ReportOwnerColumn, ReportOwnerColumnArea, StringTable.GetString2(1264874), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportOwnerColumn & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportOwnerColumn, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            ' This runs only after the loop has ended on a False result. Every function in this
            ' module selects the order from the same tag string, entry 30350.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception : If ReportOwnerColumnArea > 0 Then ApolloAPI.sx_Close() : ReportOwnerColumnArea = 0
            Return False
        End Try
        ' The function reaches True only after the lock loop has ended and the order has been set
        ' without an exception.
        Return True
    End Function
    ''' <summary>
    ''' Same lock, retry and order rules as OpenReportOwnerColumnTable, for AppState.ReportExtraColumnA and
    ''' SecondPassCursor.
    ''' </summary>
    Public Function OpenReportExtraColumnATable(Optional ByVal MyTagName As String = "", Optional ByVal myshowerror As Boolean = True) As Boolean
        Try
            ' SecondPassCursor is the area variable for the ReportExtraColumnA table. It is zeroed
            ' here for the same reason as in OpenReportOwnerColumnTable.
            SecondPassCursor = 0
            Dim mynumtry As Integer = 0
            If MyTagName = StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(AppState.ReportExtraColumnA, SecondPassCursor, StringTable.GetString2(1264884), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnA & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnA, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            ' With myshowerror False, the first round of failed append attempts
                            ' ends the call here.
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnA, SecondPassCursor, StringTable.GetString2(1264884), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnA & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnA, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            ' The order tag is the same entry used by the other four functions.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception : If SecondPassCursor > 0 Then ApolloAPI.sx_Close() : SecondPassCursor = 0
            ' The catch closes SecondPassCursor only if it is positive, so a failure before any
            ' area was assigned closes nothing.
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same lock, retry and order rules as OpenReportOwnerColumnTable, for AppState.ReportExtraColumnC and
    ''' ReportExtraColumnCArea.
    ''' </summary>
    Public Function OpenReportExtraColumnCTable(Optional ByVal MyTagName As String = "", Optional ByVal myshowerror As Boolean = True) As Boolean
        Try
            ReportExtraColumnCArea = 0
            Dim mynumtry As Integer = 0
            If MyTagName = StringTable.GetString2(70) Then
                ' The ReportExtraColumnC table uses StringTable entry 1221570 as its per-table
                ' argument in both the append branch and the read branch.
                Do While TryLockFileForAppend(AppState.ReportExtraColumnC, ReportExtraColumnCArea, StringTable.GetString2(1221570), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnC & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnC, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            ' After one logged round with myshowerror False, the function returns
                            ' without prompting and without setting an order.
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnC, ReportExtraColumnCArea, StringTable.GetString2(1221570), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnC & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnC, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            ' Setting the order happens inside the Try, so an exception here still closes
            ' ReportExtraColumnCArea through the catch.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception : If ReportExtraColumnCArea > 0 Then ApolloAPI.sx_Close() : ReportExtraColumnCArea = 0
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same lock, retry and order rules as OpenReportOwnerColumnTable, for AppState.ReportExtraColumnD and
    ''' FourthPassCursor.
    ''' </summary>
    Public Function OpenReportExtraColumnDTable(Optional ByVal MyTagName As String = "", Optional ByVal myshowerror As Boolean = True) As Boolean
        Try
            FourthPassCursor = 0
            Dim mynumtry As Integer = 0
            If MyTagName = StringTable.GetString2(70) Then
                ' FourthPassCursor holds the area for ReportExtraColumnD. This table's per-table
                ' argument is StringTable entry 1222418.
                Do While TryLockFileForAppend(AppState.ReportExtraColumnD, FourthPassCursor, StringTable.GetString2(1222418), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnD & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnD, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnD, FourthPassCursor, StringTable.GetString2(1222418), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnD & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnD, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            ' The read branch's silent give-up works the same as the append
                            ' branch's.
                            Return False
                        End If
                    End If
                Loop
            End If
            ' This step is reached only after a False result from the read or append lock loop.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception : If FourthPassCursor > 0 Then ApolloAPI.sx_Close() : FourthPassCursor = 0
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same lock, retry and order rules as OpenReportOwnerColumnTable, for AppState.ReportExtraColumnB and
    ''' ReportExtraColumnBArea.
    ''' </summary>
    Public Function OpenReportExtraColumnBTable(Optional ByVal MyTagName As String = "", Optional ByVal myshowerror As Boolean = True) As Boolean
        Try
            ReportExtraColumnBArea = 0
            Dim mynumtry As Integer = 0
            If MyTagName = StringTable.GetString2(70) Then
                ' ReportExtraColumnBArea and StringTable entry 1264894 are the values specific to
                ' this table. Everything else matches the other four openers.
                Do While TryLockFileForAppend(AppState.ReportExtraColumnB, ReportExtraColumnBArea, StringTable.GetString2(1264894), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnB & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnB, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.ReportExtraColumnB, ReportExtraColumnBArea, StringTable.GetString2(1264894), "", 0) = True
                    mynumtry += 1
                    If mynumtry > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnB & StringTable.GetString2(1264562) & _maxFailures.ToString & vbCrLf, True, "")
                        mynumtry = 0
                        If myshowerror = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnB, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = vbCancel Then ApolloAPI.sx_CloseAll() : AppHelpers.ExitApplication(False, "")
                        Else
                            ' Returns False after the first logged round when myshowerror is
                            ' False.
                            Return False
                        End If
                    End If
                Loop
            End If
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception : If ReportExtraColumnBArea > 0 Then ApolloAPI.sx_Close() : ReportExtraColumnBArea = 0
            Return False
        End Try
        ' True means the lock loop has ended and the shared order tag has been applied to this
        ' table.
        Return True
    End Function
End Module
End Namespace
