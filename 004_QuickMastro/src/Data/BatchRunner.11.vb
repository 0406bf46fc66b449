Namespace Data
Partial Module BatchRunner
    ''' <summary>
    ''' Opens the table at SessionState.AppState.ReportExtraColumnS, keeps its area in
    ''' ReportExtraColumnSArea and sets its index order. The openers below repeat these steps with
    ''' their own fields. It returns True only after a lock call returns False and sx_SetOrder
    ''' finishes. It returns False when askUser is False and the retry limit is passed, or on any
    ''' exception. With askUser True, a lock that keeps failing ends only when a call succeeds or
    ''' the user picks Cancel, which exits the application.
    ''' </summary>
    Public Function OpenReportExtraColumnSTable(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean

        Try
            ' The field is cleared first so the Catch block's test reflects only this call. If an
            ' exception comes before any lock attempt, the field is still zero and nothing is
            ' closed.
            ReportExtraColumnSArea = 0

            ' cont counts True returns from the lock call in a row. Only the branch chosen below
            ' uses it.
            Dim cont As Integer = 0
            ' A mode equal to string entry 70 takes the append lock. Any other value takes the
            ' read lock. The two branches are otherwise the same, so a change to one usually
            ' belongs in both.
            If mode = Resources2.StringTable.GetString2(70) Then
                ' The body runs each time the call returns True, and the loop ends on the first
                ' False. Every attempt passes the area field, the table path, lock argument
                ' 1265114, an empty string and 0. Nothing waits between tries.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnS, ReportExtraColumnSArea, Resources2.StringTable.GetString2(1265114), "", 0)
                    cont += 1
                    ' This fires when cont reaches _maxFailures + 1. With _maxFailures = 3, the
                    ' fourth True return in a row writes the log entry.
                    If cont > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnS + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        ' Resetting starts the count over. With askUser True and any answer but
                        ' Cancel, the next log entry and prompt come after another _maxFailures +
                        ' 1 True returns.
                        cont = 0
                        ' The summed flags are 53 (1 + 4 + 16 + 32), which in MsgBoxStyle holds
                        ' the bits of RetryCancel (5) and Exclamation (48). Only Cancel is
                        ' handled. Any other result leaves the Select, and the While tries the
                        ' lock again.
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnS, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    ' Every open table is closed here, not only this one, before
                                    ' the application exit is requested.
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            ' With askUser False, the caller gets False after the first log entry
                            ' and no prompt. The area field keeps whatever the lock attempts left
                            ' in it.
                            Return False
                        End If
                    End If
                End While
            Else
                ' This is the read-lock loop, with the same counting, log text, prompt and Cancel
                ' handling as the append loop.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnS, ReportExtraColumnSArea, Resources2.StringTable.GetString2(1265114), "", 0)
                    cont += 1
                    ' The threshold and the reset work as in the append branch, since both read
                    ' the same _maxFailures field.
                    If cont > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnS + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnS, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            ' This is the silent give-up on the read path, reached after
                            ' _maxFailures + 1 True returns.
                            Return False
                        End If
                    End If
                End While
            End If
            ' This runs only after the lock loop has ended. sx_TagArea resolves the tag name from
            ' entry 30350, and its result goes to sx_SetOrder. If this step throws, the Catch
            ' still closes the table.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' An area above zero can only come from the lock attempts, because the field was
            ' zeroed at the start. In that case the table is closed and the field zeroed again, so
            ' callers see False together with a zero area.
            If ReportExtraColumnSArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                ReportExtraColumnSArea = 0
            End If
            ' The exception is neither logged nor rethrown, so the caller cannot tell a thrown
            ' error from a silent give-up.
            Return False
        End Try

        ' Reached only when the loop ended and the order was set without an exception.
        Return True

    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnSTable for ReportExtraColumnAA, tracked in ReportExtraColumnAAArea.
    ''' It returns True only when the table is open and ordered.
    ''' </summary>
    Public Function OpenReportExtraColumnAATable(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean

        Try
            ' Zeroing here keeps the Catch test on ReportExtraColumnAAArea tied to this call's
            ' attempts.
            ReportExtraColumnAAArea = 0

            Dim cont As Integer = 0
            ' The mode test uses the same string entry 70 as the other openers, so one mode value
            ' picks the append lock for all of them.
            If mode = Resources2.StringTable.GetString2(70) Then
                ' This table's path comes from SessionState.AppState.ReportExtraColumnAA, and its
                ' lock argument is 1265124 where the S opener passes 1265114.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAA, ReportExtraColumnAAArea, Resources2.StringTable.GetString2(1265124), "", 0)
                    cont += 1
                    ' The log entry is written on return number _maxFailures + 1. All openers
                    ' share _maxFailures, so changing it changes every one.
                    If cont > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAA + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAA, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    ' Cancel closes every table, including any that other openers
                                    ' in this module still hold.
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            ' Returning here skips sx_SetOrder, so the table is never left ordered
                            ' after a give-up.
                            Return False
                        End If
                    End If
                End While
            Else
                ' Same lock argument 1265124 as the append loop, passed on each read attempt.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAA, ReportExtraColumnAAArea, Resources2.StringTable.GetString2(1265124), "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAA + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAA, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' The order uses the same tag entry 30350 as every other opener here.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes only when the lock attempts set a positive area for this table.
            If ReportExtraColumnAAArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                ReportExtraColumnAAArea = 0
            End If
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Same steps for ReportExtraColumnAB, tracked in ReportExtraColumnABArea. It returns False on a silent
    ''' give-up or any exception.
    ''' </summary>
    Public Function OpenReportExtraColumnABTable(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean

        Try
            ' Zeroing here keeps the Catch test on ReportExtraColumnABArea tied to this call's
            ' attempts.
            ReportExtraColumnABArea = 0

            Dim cont As Integer = 0
            If mode = Resources2.StringTable.GetString2(70) Then
                ' The path comes from SessionState.AppState.ReportExtraColumnAB, with lock
                ' argument 1265134 on every attempt.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAB, ReportExtraColumnABArea, Resources2.StringTable.GetString2(1265134), "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAB + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        ' After the reset, a user who does not cancel faces another _maxFailures +
                        ' 1 attempts before the next prompt.
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAB, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read loop passes the same 1265134 argument as the append loop.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAB, ReportExtraColumnABArea, Resources2.StringTable.GetString2(1265134), "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAB + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAB, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' Skipped whenever the method has already returned inside either loop.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The same close-and-zero cleanup, applied to ReportExtraColumnABArea.
            If ReportExtraColumnABArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                ReportExtraColumnABArea = 0
            End If
            Return False
        End Try

        ' True means both the lock loop and the order step finished.
        Return True

    End Function
    ''' <summary>
    ''' Same steps for ReportExtraColumnAE, tracked in ReportExtraColumnAEArea.
    ''' </summary>
    Public Function OpenReportExtraColumnAETable(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean

        Try
            ' Zeroing here keeps the Catch test on ReportExtraColumnAEArea tied to this call's
            ' attempts.
            ReportExtraColumnAEArea = 0

            Dim cont As Integer = 0
            If mode = Resources2.StringTable.GetString2(70) Then
                ' The path comes from SessionState.AppState.ReportExtraColumnAE. The lock argument
                ' is 699142, outside the 12651xx values used by the first three openers.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAE, ReportExtraColumnAEArea, Resources2.StringTable.GetString2(699142), "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        ' The log text is built from the same entries 1264684 and 1264562 as the
                        ' other openers, with only the path changing.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAE + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAE, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    ' ExitApplication gets the same arguments here as in every
                                    ' other Cancel branch in this module.
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read loop passes the same 699142 argument as the append loop.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAE, ReportExtraColumnAEArea, Resources2.StringTable.GetString2(699142), "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAE + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAE, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' This sets the order on the table the loop just opened, using tag entry 30350.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The same close-and-zero cleanup, applied to ReportExtraColumnAEArea.
            If ReportExtraColumnAEArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                ReportExtraColumnAEArea = 0
            End If
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Same steps for ReportExtraColumnAD, tracked in ReportExtraColumnADArea.
    ''' </summary>
    Public Function OpenReportExtraColumnADTable(Optional ByVal mode As String = "", Optional ByVal askUser As Boolean = True) As Boolean

        Try
            ' Zeroing here keeps the Catch test on ReportExtraColumnADArea tied to this call's
            ' attempts.
            ReportExtraColumnADArea = 0

            Dim cont As Integer = 0
            If mode = Resources2.StringTable.GetString2(70) Then
                ' The path comes from SessionState.AppState.ReportExtraColumnAD, with lock
                ' argument 699152 on every attempt.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnAD, ReportExtraColumnADArea, Resources2.StringTable.GetString2(699152), "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        ' The log line ends with Environment.NewLine, so each give-up in a row
                        ' appears as its own entry.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAD + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAD, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            ' With askUser False, the caller gets False on attempt _maxFailures +
                            ' 1 and no dialog is shown.
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read loop passes the same 699152 argument as the append loop.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnAD, ReportExtraColumnADArea, Resources2.StringTable.GetString2(699152), "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAD + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString + Environment.NewLine, True, "")
                        cont = 0
                        If askUser Then
                            Select QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnAD, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), Resources2.StringTable.GetString2(1720))
                                Case MsgBoxResult.Cancel
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AmountTools.AppHelpers.ExitApplication(False, "")
                            End Select
                        Else
                            ' Silent give-up on the read path. The area field is not reset here,
                            ' unlike in the Catch block.
                            Return False
                        End If
                    End If
                End While
            End If
            ' This is the last step before success. An exception here moves control to the Catch
            ' instead of the final Return True.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The same close-and-zero cleanup, applied to ReportExtraColumnADArea.
            If ReportExtraColumnADArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                ReportExtraColumnADArea = 0
            End If
            Return False
        End Try

        ' Reached only when the table was opened without giving up and the order was set.
        Return True

    End Function

End Module
End Namespace
