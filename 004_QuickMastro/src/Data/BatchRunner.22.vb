' Opens three files through sx_Use and three table streams through the TryLockFileForAppend and
' TryLockFileForRead helpers, retrying each open until it succeeds or the user gives up. Every
' method picks one of two paths by comparing Mode with the same string table entry. A match
' selects IsFileLocked, access value 2 for sx_Use and the append lock. Anything else, including
' the empty default, selects WaitForFileAccessible, value 1 and the read lock. Results go into the
' shared PrimaryResult, SecondaryResult and TertiaryResult, and stream area numbers into
' FirstStreamArea, SecondStreamArea and Setting124. After a successful open, each method calls
' sx_SetOrder with the tag area of one fixed string table entry.
Imports Apollo.ApolloAPI
Imports SessionState
Imports AmountTools
Imports Resources2

Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Area number filled by SyncFirstStream. Zero means no open area, and the Catch block in that
    ''' method relies on this before calling sx_Close.
    ''' </summary>
    Public FirstStreamArea As Short
    ''' <summary>
    ''' Area number filled by SyncSecondStream, with the same zero-means-closed rule that its Catch
    ''' block checks.
    ''' </summary>
    Public SecondStreamArea As Short

    ''' <summary>
    ''' Loops until sx_Use returns nonzero for the path held in AppState.PhoneNumber. Because of the
    ''' loop condition, the function only returns once PrimaryResult is nonzero.
    ''' </summary>
    Public Function AcquirePrimaryHandle(Optional ByVal Mode As String = "") As Integer
        Do
            Dim Locked As Boolean
            Dim FilePath As String = AppState.PhoneNumber
            Dim TableAlias As String
            ' The check runs again on every pass, so after a Retry click the file is checked once
            ' more before sx_Use is tried again.
            If Mode = StringTable.GetString2(70) Then
                Locked = IsFileLocked(FilePath, False)
            Else
                Locked = WaitForFileAccessible(FilePath)
            End If
            TableAlias = StringTable.GetString2(1266760)
            If Mode = StringTable.GetString2(70) Then
                ' Both branches pass the same alias and the same last argument. Only the third
                ' argument differs, following the Mode comparison.
                PrimaryResult = sx_Use(AppState.PhoneNumber, TableAlias, 2, 3)
            Else
                PrimaryResult = sx_Use(AppState.PhoneNumber, TableAlias, 1, 3)
            End If
            ' A zero result counts as a failed open. Retry goes round the loop again. Cancel
            ' closes every area with sx_CloseAll, then calls ExitApplication.
            If PrimaryResult = 0 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.PhoneNumber, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    sx_CloseAll()
                    AppHelpers.ExitApplication(False, "")
                End If
            End If
        Loop Until PrimaryResult <> 0
        ' Reached only after a nonzero result, so the order is never set on a failed open.
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Return PrimaryResult
    End Function

    ''' <summary>
    ''' Same retry pattern as AcquirePrimaryHandle, for the path in AppState.FaxNumber. It uses its
    ''' own alias entry and stores into SecondaryResult, which is also the return value.
    ''' </summary>
    Public Function AcquireSecondaryHandle(Optional ByVal Mode As String = "") As Integer
        Do
            Dim Locked As Boolean
            Dim FilePath As String = AppState.FaxNumber
            Dim TableAlias As String
            If Mode = StringTable.GetString2(70) Then
                Locked = IsFileLocked(FilePath, False)
            Else
                Locked = WaitForFileAccessible(FilePath)
            End If
            TableAlias = StringTable.GetString2(1266778)
            If Mode = StringTable.GetString2(70) Then
                SecondaryResult = sx_Use(AppState.FaxNumber, TableAlias, 2, 3)
            Else
                SecondaryResult = sx_Use(AppState.FaxNumber, TableAlias, 1, 3)
            End If
            If SecondaryResult = 0 Then
                ' The prompt text joins the shared message entry with the failing path, so the
                ' user can see which file could not be opened.
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.FaxNumber, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    sx_CloseAll()
                    AppHelpers.ExitApplication(False, "")
                End If
            End If
        Loop Until SecondaryResult <> 0
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Return SecondaryResult
    End Function

    ''' <summary>
    ''' Same retry pattern again, for the path in AppState.EmailAddress. It uses its own alias entry
    ''' and stores into TertiaryResult.
    ''' </summary>
    Public Function AcquireTertiaryHandle(Optional ByVal Mode As String = "") As Integer
        Do
            Dim Locked As Boolean
            Dim FilePath As String = AppState.EmailAddress
            Dim TableAlias As String
            If Mode = StringTable.GetString2(70) Then
                Locked = IsFileLocked(FilePath, False)
            Else
                Locked = WaitForFileAccessible(FilePath)
            End If
            TableAlias = StringTable.GetString2(1266794)
            If Mode = StringTable.GetString2(70) Then
                TertiaryResult = sx_Use(AppState.EmailAddress, TableAlias, 2, 3)
            Else
                TertiaryResult = sx_Use(AppState.EmailAddress, TableAlias, 1, 3)
            End If
            If TertiaryResult = 0 Then
                ' Cancel here ends the application after closing all areas, exactly as in the
                ' other two Acquire functions.
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.EmailAddress, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    sx_CloseAll()
                    AppHelpers.ExitApplication(False, "")
                End If
            End If
        Loop Until TertiaryResult <> 0
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Return TertiaryResult
    End Function

    ''' <summary>
    ''' Returns True once the lock helper stops returning True and the order has been set. Returns
    ''' False when AskUser is False and a run of attempts is used up, or when any exception is
    ''' thrown.
    ''' </summary>
    Public Function SyncFirstStream(Optional ByVal Mode As String = "", Optional ByVal AskUser As Boolean = True) As Boolean
        Try
            ' Reset before locking, so a value left by an earlier call cannot make the Catch block
            ' close an area.
            FirstStreamArea = 0
            Dim Attempts As Integer = 0
            If Mode = StringTable.GetString2(70) Then
                ' The helper returning True means the lock was not obtained. The loop retries
                ' straight away; this method adds no delay between tries.
                Do While TryLockFileForAppend(AppState.FirstTablePath, FirstStreamArea, StringTable.GetString2(1266810), "", 0)
                    Attempts += 1
                    ' Example: with _maxFailures at 3, attempts one to three retry silently and
                    ' the fourth writes the log entry and prompts. Attempts then restarts at zero,
                    ' so each Retry grants four more tries.
                    If Attempts > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.FirstTablePath & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        Attempts = 0
                        If AskUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.FirstTablePath, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' With no user to ask, the method gives up at the first exhausted run
                            ' and reports False to the caller.
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Read path, with the same counting, logging and prompt as the append branch
                ' above.
                Do While TryLockFileForRead(AppState.FirstTablePath, FirstStreamArea, StringTable.GetString2(1266810), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.FirstTablePath & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        Attempts = 0
                        If AskUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.FirstTablePath, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            ' Runs only once the lock loop has ended, which in this method means the helper
            ' returned False.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Only a positive area number is closed, and the field is zeroed so later checks see
            ' no open area.
            If FirstStreamArea > 0 Then
                sx_Close()
                FirstStreamArea = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Mirrors SyncFirstStream for AppState.SecondTablePath, using its own alias entry and
    ''' SecondStreamArea.
    ''' </summary>
    Public Function SyncSecondStream(Optional ByVal Mode As String = "", Optional ByVal AskUser As Boolean = True) As Boolean
        Try
            SecondStreamArea = 0
            Dim Attempts As Integer = 0
            If Mode = StringTable.GetString2(70) Then
                ' Append branch, chosen by the same Mode comparison as every other method here.
                Do While TryLockFileForAppend(AppState.SecondTablePath, SecondStreamArea, StringTable.GetString2(1266822), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.SecondTablePath & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        Attempts = 0
                        If AskUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.SecondTablePath, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Read branch, chosen for any other Mode, including the empty default.
                Do While TryLockFileForRead(AppState.SecondTablePath, SecondStreamArea, StringTable.GetString2(1266822), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.SecondTablePath & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        Attempts = 0
                        If AskUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.SecondTablePath, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Same cleanup rule: close and zero only when an area number was set.
            If SecondStreamArea > 0 Then
                sx_Close()
                SecondStreamArea = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Mirrors SyncFirstStream for AppState.ThirdTablePath and its own alias entry.
    ''' </summary>
    Public Function SyncThirdStream(Optional ByVal Mode As String = "", Optional ByVal AskUser As Boolean = True) As Boolean
        Try
            ' This method keeps its area number in Setting124, which is not one of the two fields
            ' declared above. The reset and the Catch check still follow the same
            ' zero-means-closed rule.
            Setting124 = 0
            Dim Attempts As Integer = 0
            If Mode = StringTable.GetString2(70) Then
                Do While TryLockFileForAppend(AppState.ThirdTablePath, Setting124, StringTable.GetString2(1266834), "", 0)
                    Attempts += 1
                    ' The failure count restarts after each prompt here too, so the log entry is
                    ' written once per exhausted run, not once per attempt.
                    If Attempts > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ThirdTablePath & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        Attempts = 0
                        If AskUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ThirdTablePath, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                ' Read branch, with counting identical to the append branch.
                Do While TryLockFileForRead(AppState.ThirdTablePath, Setting124, StringTable.GetString2(1266834), "", 0)
                    Attempts += 1
                    If Attempts > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ThirdTablePath & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        Attempts = 0
                        If AskUser Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ThirdTablePath, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' Closes through sx_Close only when Setting124 holds a positive area, then zeroes it
            ' before returning False.
            If Setting124 > 0 Then
                sx_Close()
                Setting124 = 0
            End If
            Return False
        End Try
        Return True
    End Function

End Module
End Namespace
