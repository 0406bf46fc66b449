' Takes one of several shared lock files before the data it guards is used. Each routine zeroes
' its own Int16 area field, then calls TryLockFileForAppend when mode is "ULock" or
' TryLockFileForRead otherwise, passing the lock file path from SessionState.AppState, that field
' and a label. The call repeats while it returns True, and each attempt is counted against the
' module-level _maxFailures. Past that limit, a caller that passed showPrompt False gets False
' back, while an interactive caller is asked again on each further attempt and, on Cancel, all
' Apollo tables are closed and the exit helper is called. When the loop ends, the index order is
' set from string resource 30350 and True is returned, and any exception returns False.
Namespace Data
Partial Module BatchRunner
    ''' <summary>
    ''' One state field per lock routine, from One for receipts in OpenReportExtraColumnALTable to Seven for the
    ''' cash register counter in RunSeptenaryBatch. Each routine resets and passes only its own
    ''' field.
    ''' </summary>
    Public IncassiLockFileArea As Int16
    ''' <summary>
    ''' Area field for the customer payments lock file. OpenCliPagamesLockFileTable zeroes it and
    ''' hands it to the lock helper on every attempt.
    ''' </summary>
    Public CliPagamesLockFileArea As Int16
    ''' <summary>
    ''' Holds 0 between the reset in RunSeptenaryBatch and its first lock call, so a value left by
    ''' an earlier call never reaches the helper.
    ''' </summary>
    Public BlockCursorSeven As Int16

    ''' <summary>
    ''' Takes the receipts lock file either for append (mode "ULock") or for read, keeping its state
    ''' in IncassiLockFileArea. Returns False when showPrompt is False and the retry count passes
    ''' _maxFailures, or when an exception is raised. Every other path returns True.
    ''' </summary>
    Public Function OpenIncassiLockFileTable(Optional ByVal mode As String = "", Optional ByVal showPrompt As Boolean = True) As Boolean
        Try
            ' Zeroing first means each call starts the lock helper from 0 rather than from
            ' whatever value the previous call left in the field.
            IncassiLockFileArea = 0

            ' Counts attempts in either branch and is never reset inside the loop, so once it
            ' passes _maxFailures it stays past it.
            Dim cont As Int32 = 0
            ' Only the exact string "ULock" picks the append lock. The default empty mode and
            ' every other value take the read branch.
            If mode = "ULock" Then
                ' The body runs each time the helper returns True, and the loop stops as soon as
                ' it returns False, with no wait between attempts.
                While TryLockFileForAppend(SessionState.AppState.IncassiLockFile, IncassiLockFileArea, "Lock Documento incassi", "", 0)
                    cont += 1
                    ' The test is strictly greater. With _maxFailures = 3, the first three True
                    ' results just retry, and the fourth makes cont 4 and reaches the prompt or
                    ' the False return.
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            ' Only a vbCancel answer leaves. Any other answer falls through and
                            ' the While retries, and because cont stays above the limit, every
                            ' later True result asks again.
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.IncassiLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                ' Apollo tables are closed before the exit helper runs, so open
                                ' work areas are shut first.
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Non-interactive callers get False at the first attempt past the
                            ' limit instead of a dialog.
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read branch mirrors the append branch step for step and differs only in the
                ' helper, so any change to the retry rules must be made in both.
                While TryLockFileForRead(SessionState.AppState.IncassiLockFile, IncassiLockFileArea, "Lock Documento incassi", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.IncassiLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' This is reached only after the helper returns False. It selects the index order that
            ' sx_TagArea returns for the tag name stored at string resource 30350.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))


        Catch ex As Exception
            ' Any exception, from the lock helpers, the dialog or the Apollo calls, is swallowed
            ' here and reported only as False.
            Return False
        End Try
        ' True means the loop ended and the order was set, but it does not say which branch ran.
        Return True
    End Function

    ''' <summary>
    ''' Same rules as OpenReportExtraColumnALTable, applied to the document numbering lock file and
    ''' NextNumeroLockFileArea.
    ''' </summary>
    Public Function OpenNextNumeroLockFileTable(Optional ByVal mode As String = "", Optional ByVal showPrompt As Boolean = True) As Boolean
        Try
            ' This is the same reset as in the receipts routine, here for the document numbering
            ' field.
            NextNumeroLockFileArea = 0
            Dim cont As Int32 = 0
            If mode = "ULock" Then
                ' This is the append attempt on NextNumeroLockFile, labelled "Lock next_Numero".
                ' The path, the field and the label are all that differ from the receipts routine.
                While TryLockFileForAppend(SessionState.AppState.NextNumeroLockFile, NextNumeroLockFileArea, "Lock next_Numero", "", 0)
                    cont += 1
                    ' The limit allows _maxFailures + 1 failed attempts before the prompt or the
                    ' False return, because cont must exceed it.
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            ' The dialog puts the lock file path on its second line, so the user
                            ' can see which file is held.
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.NextNumeroLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' Returning from inside the Try skips the order selection, so the
                            ' caller's current order is left as it was.
                            Return False
                        End If
                    End If
                End While
            Else
                ' This is the read attempt on the same file and field, with the same counter and
                ' limit.
                While TryLockFileForRead(SessionState.AppState.NextNumeroLockFile, NextNumeroLockFileArea, "Lock next_Numero", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.NextNumeroLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' The same resource 30350 tag is used by every routine here, whichever lock file was
            ' taken.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))


        Catch ex As Exception
            ' A failure here is indistinguishable, for the caller, from giving up after too many
            ' attempts without a prompt.
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same rules as OpenReportExtraColumnALTable, applied to the series lock file and TabSerieLockFileArea.
    ''' </summary>
    Public Function OpenTabSerieLockFileTable(Optional ByVal mode As String = "", Optional ByVal showPrompt As Boolean = True) As Boolean
        Try
            ' The series routine resets TabSerieLockFileArea and uses it for both branches.
            TabSerieLockFileArea = 0

            Dim cont As Int32 = 0
            If mode = "ULock" Then
                ' This is the append attempt on TabSerieLockFile, labelled "Lock TabSerie".
                While TryLockFileForAppend(SessionState.AppState.TabSerieLockFile, TabSerieLockFileArea, "Lock TabSerie", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            ' Cancel closes everything and calls the exit helper. Any other answer
                            ' keeps retrying and prompting on each further failure.
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.TabSerieLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' This is the read attempt on the series lock file.
                While TryLockFileForRead(SessionState.AppState.TabSerieLockFile, TabSerieLockFileArea, "Lock TabSerie", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.TabSerieLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' This runs after a successful lock in either mode and before the True return.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))


        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same rules as OpenReportExtraColumnALTable, applied to the status lock file and StatusLockFileArea.
    ''' </summary>
    Public Function OpenStatusLockFileTable(Optional ByVal mode As String = "", Optional ByVal showPrompt As Boolean = True) As Boolean
        Try
            ' The status routine follows the same pattern with StatusLockFileArea.
            StatusLockFileArea = 0

            Dim cont As Int32 = 0
            If mode = "ULock" Then
                ' This is the append attempt on StatusLockFile, labelled "Lock STATUS".
                While TryLockFileForAppend(SessionState.AppState.StatusLockFile, StatusLockFileArea, "Lock STATUS", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.StatusLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' With showPrompt False, the caller never sees a dialog and must
                            ' handle False itself.
                            Return False
                        End If

                    End If
                End While
            Else
                ' This is the read attempt on the status lock file, counted in the same cont as
                ' the append branch would be.
                While TryLockFileForRead(SessionState.AppState.StatusLockFile, StatusLockFileArea, "Lock STATUS", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.StatusLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' The order is selected once per successful call, regardless of how many retries were
            ' needed.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))


        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same rules as OpenReportExtraColumnALTable, applied to the customer payments lock file and
    ''' CliPagamesLockFileArea.
    ''' </summary>
    Public Function OpenCliPagamesLockFileTable(Optional ByVal mode As String = "", Optional ByVal showPrompt As Boolean = True) As Boolean
        Try
            ' The customer payments routine resets its own field before the first attempt.
            CliPagamesLockFileArea = 0

            Dim cont As Int32 = 0
            If mode = "ULock" Then
                ' This is the append attempt on CliPagamesLockFile, labelled "Lock Cli_Pagames".
                While TryLockFileForAppend(SessionState.AppState.CliPagamesLockFile, CliPagamesLockFileArea, "Lock Cli_Pagames", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.CliPagamesLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If

                    End If
                End While
            Else
                ' This is the read attempt on the customer payments lock file.
                While TryLockFileForRead(SessionState.AppState.CliPagamesLockFile, CliPagamesLockFileArea, "Lock Cli_Pagames", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.CliPagamesLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' This is the same order selection as the other routines.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))


        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same rules as OpenReportExtraColumnALTable, applied to the ledgers lock file and BlockCursorSix.
    ''' </summary>
    Public Function RunSenaryBatch(Optional ByVal mode As String = "", Optional ByVal showPrompt As Boolean = True) As Boolean
        Try
            ' Here the field is BlockCursorSix, paired with MastriniLockFile and the label "Lock
            ' Mastrini".
            BlockCursorSix = 0

            Dim cont As Int32 = 0
            If mode = "ULock" Then
                ' The append attempt follows the same True-means-retry rule as the named open
                ' routines.
                While TryLockFileForAppend(SessionState.AppState.MastriniLockFile, BlockCursorSix, "Lock Mastrini", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.MastriniLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            Else
                ' The read attempt on the ledgers lock file uses the same field and counter.
                While TryLockFileForRead(SessionState.AppState.MastriniLockFile, BlockCursorSix, "Lock Mastrini", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.MastriniLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                End While
            End If
            ' Both modes end here before returning True.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))


        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same rules as OpenReportExtraColumnALTable, applied to the cash register counter lock file and
    ''' BlockCursorSeven.
    ''' </summary>
    Public Function RunSeptenaryBatch(Optional ByVal mode As String = "", Optional ByVal showPrompt As Boolean = True) As Boolean
        Try
            ' BlockCursorSeven is zeroed so the cash register counter lock starts from 0 on each
            ' call.
            BlockCursorSeven = 0

            Dim cont As Int32 = 0
            If mode = "ULock" Then
                ' This is the append attempt on ProgressivoGestCassaLockFile, labelled "Lock
                ' ProgressivoGestCassa".
                While TryLockFileForAppend(SessionState.AppState.ProgressivoGestCassaLockFile, BlockCursorSeven, "Lock ProgressivoGestCassa", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            ' The prompt text and the exit handling match every other routine, and
                            ' only the file path shown differs.
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.ProgressivoGestCassaLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If

                        Else
                            Return False
                        End If

                    End If
                End While
            Else
                ' This is the read attempt on the cash register counter lock file.
                While TryLockFileForRead(SessionState.AppState.ProgressivoGestCassaLockFile, BlockCursorSeven, "Lock ProgressivoGestCassa", "", 0)
                    cont += 1
                    If cont > _maxFailures Then
                        If showPrompt = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Sembra esserci qualcuno occupato con la modifica di un Documento.." & vbCrLf & SessionState.AppState.ProgressivoGestCassaLockFile, vbCritical + vbYesNo + vbOKCancel + vbQuestion, "Attenzione") = vbCancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AmountTools.AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If

                    End If
                End While
            End If
            ' The order is selected after the loop, as in the six routines above.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))


        Catch ex As Exception
            ' Exceptions give False here too, so the caller cannot tell them apart from a declined
            ' retry.
            Return False
        End Try
        ' True is returned only after the loop has ended and the order has been selected without
        ' an exception.
        Return True
    End Function

End Module
End Namespace
