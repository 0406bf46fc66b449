' Opens five report-extra-column tables with the same lock-and-retry steps, and stores each
' work-area number in a module-level field that the rest of the partial BatchRunner module shares.
' Each function clears its field and then uses accessMode to choose the append or the read lock
' call. It loops for as long as that call returns True, logging and possibly prompting each time
' the failure counter passes _maxFailures. Once the loop ends, it sets an order using a fixed tag.
' Any exception closes the area if the field is positive and resets the field to zero. File paths
' come from SessionState.AppState, and the message and tag strings come from
' Resources2.StringTable, so all five functions share the same entries.
Imports Apollo.ApolloAPI

Namespace Data
Partial Module BatchRunner

#Region "Dynamic Lookup"

    ''' <summary>
    ''' Opens the table named by ReportExtraColumnBB into ReportExtraColumnBBArea and retries the lock until
    ''' it succeeds or the user cancels. If askUser is False, it stops once the retry limit is
    ''' reached. Returns False on that limit or on any exception; a user cancel closes all areas and
    ''' exits the application.
    ''' </summary>
    Public Function OpenReportExtraColumnBBTable(Optional accessMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            ' Clearing the field before any lock attempt means the Catch block sees a positive
            ' value only if this call assigned one, so a number left over from an earlier open
            ' does not decide whether sx_Close runs.
            ReportExtraColumnBBArea = 0
            ' The counter is local, so it starts at zero on every call; failures from earlier
            ' calls never count toward the limit.
            Dim retryCount As Integer = 0
            ' Only an exact match with string-table entry 70 selects the append lock. Any other
            ' accessMode, including the default, takes the read branch below.
            If accessMode = Resources2.StringTable.GetString2(70) Then
                ' The loop repeats for as long as the lock call returns True, so only a False
                ' return leads on to setting the order below. ReportExtraColumnBBArea is passed to the call
                ' and is checked again in the Catch block.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBB, ReportExtraColumnBBArea, Resources2.StringTable.GetString2(1265394), "", 0)
                    retryCount = retryCount + 1
                    ' The limit check uses greater-than, so the prompt comes one attempt after
                    ' _maxFailures. For example, with _maxFailures = 3, the fourth True return in
                    ' a row triggers the log entry.
                    If retryCount > _maxFailures Then
                        ' The log text joins entry 1264684, the table path, entry 1264562, the
                        ' limit and a newline. The True and "" arguments are the same at every
                        ' call site in this region.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBB + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        ' Resetting to zero lets the loop keep going after a prompt. With
                        ' _maxFailures = 3, the log and prompt repeat on the 4th, 8th, 12th failed
                        ' attempt, and so on, until the lock call returns False.
                        retryCount = 0
                        If askUser Then
                            ' Only a Cancel result is tested. Any other answer leaves the loop
                            ' running with a fresh counter, so an interactive caller can wait here
                            ' for as long as the user keeps answering without cancelling.
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBB, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                ' sx_CloseAll runs before ExitApplication, so every open area, not
                                ' just this table's, is released before the exit request.
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' When the user is not asked, the call ends with False the first time
                            ' the limit is reached. ReportExtraColumnBBArea is not cleared on this path.
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read branch matches the append branch step for step. Only the lock call
                ' differs, and it receives the same path, area field and string-table entry
                ' 1265394.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBB, ReportExtraColumnBBArea, Resources2.StringTable.GetString2(1265394), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBB + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBB, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' A non-interactive caller gets False here, with the same effect as
                            ' the append branch, and the sx_SetOrder step is skipped.
                            Return False
                        End If
                    End If
                End While
            End If
            ' This is reached only when the lock call has returned False. The tag from entry 30350
            ' is resolved by sx_TagArea and passed to sx_SetOrder, and no area argument is given,
            ' so it acts on whatever area the sx_ layer treats as current.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' A positive value means an area number was stored during this call. This includes the
            ' case where the lock succeeded but sx_TagArea or sx_SetOrder then threw. A zero value
            ' skips sx_Close, so nothing is closed when the failure came before any area was
            ' assigned.
            If ReportExtraColumnBBArea > 0 Then
                sx_Close()
                ' Resetting to zero after closing lets other code that reads
                ' ReportExtraColumnBBArea treat the table as not open.
                ReportExtraColumnBBArea = 0
            End If
            ' The exception is caught and not rethrown, so callers see only False and get no
            ' detail about what failed.
            Return False
        End Try
        ' True means the lock loop ended on a False return and the order was set without an
        ' exception.
        Return True
    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnBBTable, for ReportExtraColumnBF and ReportExtraColumnBFArea.
    ''' </summary>
    Public Function OpenReportExtraColumnBFTable(Optional accessMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            ' As in the BB version, the field is cleared first so that the Catch test at the end
            ' reflects only this call.
            ReportExtraColumnBFArea = 0
            Dim retryCount As Integer = 0
            If accessMode = Resources2.StringTable.GetString2(70) Then
                ' String-table entry 1265404 is the third argument here. Each of the five
                ' functions passes its own entry in this position, in steps of ten from 1265394.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBF, ReportExtraColumnBFArea, Resources2.StringTable.GetString2(1265404), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBF + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBF, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' This return does not close anything, and ReportExtraColumnBFArea
                            ' keeps whatever value the lock calls left in it.
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBF, ReportExtraColumnBFArea, Resources2.StringTable.GetString2(1265404), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBF + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBF, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' The tag entry 30350 is the same one used by all five functions, so changing it
            ' changes the order set for every one of these tables.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The close is keyed on ReportExtraColumnBFArea, yet sx_Close takes no argument, so
            ' what it closes depends on the sx_ layer's current area.
            If ReportExtraColumnBFArea > 0 Then
                sx_Close()
                ReportExtraColumnBFArea = 0
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnBBTable, for ReportExtraColumnBG and ReportExtraColumnBGArea.
    ''' </summary>
    Public Function OpenReportExtraColumnBGTable(Optional accessMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            ' ReportExtraColumnBGArea follows the same zero-then-open rule, and zero after this
            ' function returns means the table is not open.
            ReportExtraColumnBGArea = 0
            Dim retryCount As Integer = 0
            If accessMode = Resources2.StringTable.GetString2(70) Then
                ' ReportExtraColumnBG supplies the path, and entry 1265414 supplies the third
                ' argument. The retry counting matches the BB function exactly.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBG, ReportExtraColumnBGArea, Resources2.StringTable.GetString2(1265414), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBG + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBG, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBG, ReportExtraColumnBGArea, Resources2.StringTable.GetString2(1265414), "", 0)
                    retryCount = retryCount + 1
                    ' In both branches the counter is compared with the module-level _maxFailures,
                    ' so one setting governs the retry limit for every table in this region.
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBG + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBG, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' The append and read paths both end here, so the order is set whichever lock mode was
            ' used.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            If ReportExtraColumnBGArea > 0 Then
                ' sx_Close is called before the field is cleared, so the close happens while the
                ' field still holds the area number.
                sx_Close()
                ReportExtraColumnBGArea = 0
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnBBTable, for ReportExtraColumnBI. This function fills
    ''' ReportExtraColumnBIArea, not QuaternaryCursor.
    ''' </summary>
    Public Function OpenReportExtraColumnBITable(Optional accessMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            ' This function writes ReportExtraColumnBIArea. The BH function below writes
            ' QuaternaryCursor instead, so the two tables never share a field.
            ReportExtraColumnBIArea = 0
            Dim retryCount As Integer = 0
            If accessMode = Resources2.StringTable.GetString2(70) Then
                ' The third argument here is entry 1265424. The path and field are the only other
                ' differences from the BB version.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBI, ReportExtraColumnBIArea, Resources2.StringTable.GetString2(1265424), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBI + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBI, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBI, ReportExtraColumnBIArea, Resources2.StringTable.GetString2(1265424), "", 0)
                    retryCount = retryCount + 1
                    ' When the failure count passes the limit in read mode, the logging, reset and
                    ' prompt follow the same steps as append mode.
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBI + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBI, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' As in the other functions, an exception thrown here is handled by the Catch block
            ' and turned into a False return.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            If ReportExtraColumnBIArea > 0 Then
                sx_Close()
                ReportExtraColumnBIArea = 0
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same steps as OpenReportExtraColumnBBTable, for ReportExtraColumnBH. This function fills
    ''' QuaternaryCursor, not ReportExtraColumnBIArea.
    ''' </summary>
    Public Function OpenReportExtraColumnBHTable(Optional accessMode As String = "", Optional askUser As Boolean = True) As Boolean
        Try
            ' QuaternaryCursor is the area field for ReportExtraColumnBH, and any other code that
            ' reads QuaternaryCursor will see this table's area after the call.
            QuaternaryCursor = 0
            Dim retryCount As Integer = 0
            If accessMode = Resources2.StringTable.GetString2(70) Then
                ' Entry 1265434 is the third argument, and QuaternaryCursor is passed in the area
                ' position where the other functions pass their ReportExtraColumn field.
                While TryLockFileForAppend(SessionState.AppState.ReportExtraColumnBH, QuaternaryCursor, Resources2.StringTable.GetString2(1265434), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBH + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBH, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read lock gets the same three table-specific arguments as the append lock
                ' above.
                While TryLockFileForRead(SessionState.AppState.ReportExtraColumnBH, QuaternaryCursor, Resources2.StringTable.GetString2(1265434), "", 0)
                    retryCount = retryCount + 1
                    If retryCount > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBH + Resources2.StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                        retryCount = 0
                        If askUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) + SessionState.AppState.ReportExtraColumnBH, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' This is the same ordering step as in the other four functions, applied once
            ' QuaternaryCursor has been filled.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The cleanup test is on QuaternaryCursor, so a positive cursor value left by a failed
            ' lock attempt or a failed order step leads to sx_Close.
            If QuaternaryCursor > 0 Then
                sx_Close()
                QuaternaryCursor = 0
            End If
            Return False
        End Try
        ' As in the other four functions, True requires both a successful lock and an ordering
        ' step that completes without throwing.
        Return True
    End Function

#End Region

End Module
End Namespace
