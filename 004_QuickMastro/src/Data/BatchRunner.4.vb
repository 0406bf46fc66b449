' Opens the report column tables through the Apollo database engine and selects an index order on
' each. The name, sequence, id and note functions follow one pattern: zero a shared work-area
' field, choose an append-lock or read-lock loop from the mode string, and keep calling the lock
' helper while it returns True. Once the failures in a row exceed _maxFailures, the code writes a
' log entry, resets the count, and either prompts the user (interactive) or returns False.
' ClaimTagArea opens ReportStatusColumn with sx_Use into Setting16 and has no attempt limit. Each
' table keeps its own area field and alias string, while all four share the tag string 30350 and
' the same failure messages.
Namespace Data
Partial Module BatchRunner
#Region "DATABASE"
    ''' <summary>
    ''' Returns True after the lock loop exits and the order is set. It returns False when an
    ''' exception is caught, or when interactive is False and the retry limit is passed. With
    ''' interactive True the retry limit never produces False; the code logs, prompts and keeps
    ''' looping unless the user cancels.
    ''' </summary>
    Public Function OpenReportNameColumnTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean
        Try
            ' Cleared first so the Catch block can tell whether this call got as far as opening an
            ' area. The field is handed to the lock helper together with the table path and alias
            ' string 1264794.
            PrimaryCursor = 0

            ' Counts failed attempts since the last escalation. It is reset after each log and
            ' prompt, so with _maxFailures = 3 the escalation happens on the 4th, 8th, 12th
            ' failure and so on.
            Dim attempts As Integer = 0

            ' A mode equal to string 70 takes the append-lock loop. Any other value, including the
            ' default empty string, takes the read-lock loop.
            If mode = Resources2.StringTable.GetString2(70) Then
                ' The body runs while the helper returns True, so True counts as a failed attempt.
                ' The call is repeated straight away with no pause between tries.
                While TryLockFileForAppend(SessionState.AppState.ReportNameColumn, PrimaryCursor, Resources2.StringTable.GetString2(1264794), "", 0)
                    attempts = attempts + 1
                    If attempts > _maxFailures Then
                        ' Logged before both the prompt and the silent return, so a
                        ' non-interactive failure still leaves an entry naming the table path and
                        ' the limit.
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportNameColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")

                        attempts = 0

                        If interactive Then
                            ' Only a Cancel answer closes every Apollo area and exits the
                            ' application. Any other answer falls through, and the loop resumes
                            ' with attempts back at 0.
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportNameColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Non-interactive callers get False here without a prompt. Unlike the
                            ' Catch path, nothing is closed and the area field is not reset.
                            Return False
                        End If
                    End If
                End While
            Else
                ' Read-lock counterpart of the loop above, with the same counter, log, prompt and
                ' return handling.
                While TryLockFileForRead(SessionState.AppState.ReportNameColumn, PrimaryCursor, Resources2.StringTable.GetString2(1264794), "", 0)
                    attempts = attempts + 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportNameColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")

                        attempts = 0

                        If interactive Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportNameColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If

                    End If
                End While
            End If

            ' Reached only after the helper returns False. It looks up the order number for the
            ' tag named by string 30350 and makes it the active order.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' A positive area means a table was opened before the exception. The selected Apollo
            ' area is therefore closed and the field zeroed, so the failed call does not leave a
            ' stale area number behind.
            If PrimaryCursor > 0 Then
                Apollo.ApolloAPI.sx_Close()
                PrimaryCursor = 0
            End If

            ' Every exception, whether from the lock helper, the log, the prompt or the order
            ' selection, ends up as a False result.
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Loops until sx_Use gives a non-zero area in Setting16; there is no attempt limit. mode is
    ''' passed ByRef, but the code here only reads it.
    ''' </summary>
    Public Sub ClaimTagArea(Optional ByRef mode As String = "")
        Dim fn As Boolean

        While True
            ' With mode equal to string 70, the table's lock state is checked with IsFileLocked.
            ' Otherwise WaitForFileAccessible is called before the open.
            If mode = Resources2.StringTable.GetString2(70) Then
                fn = IsFileLocked(SessionState.AppState.ReportStatusColumn, False)
            Else
                fn = WaitForFileAccessible(SessionState.AppState.ReportStatusColumn)
            End If

            ' The same mode test chooses the third sx_Use argument: 2 in string-70 mode and 1
            ' otherwise. The alias string 1264804 and the final 3 are the same in both branches.
            If mode = Resources2.StringTable.GetString2(70) Then
                Setting16 = Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportStatusColumn, Resources2.StringTable.GetString2(1264804), 2, 3)
            Else
                Setting16 = Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportStatusColumn, Resources2.StringTable.GetString2(1264804), 1, 3)
            End If

            ' A zero area is treated as a failed open and the prompt names the table path. Cancel
            ' exits the application; any other answer goes back to the lock check.
            If Setting16 = 0 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & SessionState.AppState.ReportStatusColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    AmountTools.AppHelpers.ExitApplication(False, "")
                End If
            Else
                ' The only normal exit, leaving the new area number in the shared Setting16 field.
                Exit Sub
            End If
        End While
    End Sub

    ''' <summary>
    ''' Same steps as OpenReportNameColumnTable, for the ReportSequenceColumn table held in ReportSequenceColumnArea,
    ''' with its own alias string.
    ''' </summary>
    Public Function OpenReportSequenceColumnTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean
        Try
            ' Zeroed for the same Catch check as the name table. This table's alias string is
            ' 1264814.
            ReportSequenceColumnArea = 0

            Dim attempts As Integer = 0

            ' String 70 again selects the append-lock loop, and any other mode the read-lock loop.
            If mode = Resources2.StringTable.GetString2(70) Then
                While TryLockFileForAppend(SessionState.AppState.ReportSequenceColumn, ReportSequenceColumnArea, Resources2.StringTable.GetString2(1264814), "", 0)
                    attempts = attempts + 1
                    ' Above _maxFailures: log, reset the counter, then prompt or return False
                    ' according to interactive.
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportSequenceColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")

                        attempts = 0

                        If interactive Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportSequenceColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' Read-lock loop, handled the same way as the append loop above.
                While TryLockFileForRead(SessionState.AppState.ReportSequenceColumn, ReportSequenceColumnArea, Resources2.StringTable.GetString2(1264814), "", 0)
                    attempts = attempts + 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportSequenceColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")

                        attempts = 0

                        If interactive Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportSequenceColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If

                    End If
                End While
            End If

            ' Uses the same tag string 30350 as the other tables, so each table opened here ends
            ' on the order with that tag name.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Cleanup runs only when ReportSequenceColumnArea was set above zero before the
            ' exception.
            If ReportSequenceColumnArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                ReportSequenceColumnArea = 0
            End If

            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same steps as OpenReportNameColumnTable, for the ReportIdColumn table held in ReportIdColumnArea, with its own
    ''' alias string.
    ''' </summary>
    Public Function OpenReportIdColumnTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean
        Try
            ' Cleared before the loops so the Catch block can decide whether to close. The alias
            ' string for this table is 1180378.
            ReportIdColumnArea = 0

            Dim attempts As Integer = 0

            ' A mode equal to string 70 takes the append-lock loop; anything else takes the
            ' read-lock loop.
            If mode = Resources2.StringTable.GetString2(70) Then
                While TryLockFileForAppend(SessionState.AppState.ReportIdColumn, ReportIdColumnArea, Resources2.StringTable.GetString2(1180378), "", 0)
                    attempts = attempts + 1
                    ' The same escalation as the other tables, with the ReportIdColumn path in
                    ' both the log entry and the prompt.
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportIdColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")

                        attempts = 0

                        If interactive Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportIdColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Without interaction the call gives up here, leaving
                            ' ReportIdColumnArea as it is.
                            Return False
                        End If
                    End If
                End While
            Else
                While TryLockFileForRead(SessionState.AppState.ReportIdColumn, ReportIdColumnArea, Resources2.StringTable.GetString2(1180378), "", 0)
                    attempts = attempts + 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportIdColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")

                        attempts = 0

                        If interactive Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportIdColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If

                    End If
                End While
            End If

            ' Selects the order for tag string 30350 once a lock attempt succeeds.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes the selected area only if ReportIdColumnArea shows that an open happened
            ' before the exception.
            If ReportIdColumnArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                ReportIdColumnArea = 0
            End If

            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same steps as OpenReportNameColumnTable, for the ReportNoteColumn table held in ReportNoteColumnArea, with
    ''' its own alias string.
    ''' </summary>
    Public Function OpenReportNoteColumnTable(Optional ByVal mode As String = "", Optional ByVal interactive As Boolean = True) As Boolean
        Try
            ' Zeroed for the Catch check. Alias string 1264824 identifies the note table to the
            ' lock helper.
            ReportNoteColumnArea = 0

            Dim attempts As Integer = 0

            If mode = Resources2.StringTable.GetString2(70) Then
                ' Append-lock loop for mode string 70, with the same retry rule: True from the
                ' helper means try again.
                While TryLockFileForAppend(SessionState.AppState.ReportNoteColumn, ReportNoteColumnArea, Resources2.StringTable.GetString2(1264824), "", 0)
                    attempts = attempts + 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportNoteColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")

                        attempts = 0

                        If interactive Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportNoteColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Non-interactive return after more than _maxFailures failures in a
                            ' row, with no prompt and no close.
                            Return False
                        End If
                    End If
                End While
            Else
                ' Read-lock loop for any other mode, with identical escalation.
                While TryLockFileForRead(SessionState.AppState.ReportNoteColumn, ReportNoteColumnArea, Resources2.StringTable.GetString2(1264824), "", 0)
                    attempts = attempts + 1
                    If attempts > _maxFailures Then
                        AmountTools.AppHelpers.WriteLog(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportNoteColumn & Resources2.StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")

                        attempts = 0

                        If interactive Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & SessionState.AppState.ReportNoteColumn, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If

                    End If
                End While
            End If

            ' Sets the order for tag string 30350 on the newly locked note table.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes the selected area and zeroes ReportNoteColumnArea only when it was positive
            ' when the exception happened.
            If ReportNoteColumnArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                ReportNoteColumnArea = 0
            End If

            Return False
        End Try

        ' True means a lock attempt succeeded and the order was set without an exception.
        Return True
    End Function
#End Region

End Module
End Namespace
