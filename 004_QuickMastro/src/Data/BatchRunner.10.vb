' Opens several report tables through the Apollo engine, each bound to its own module-level area
' field, and retries until the open succeeds or the user or caller gives up. The Boolean functions
' reset their area field to zero and call an append or read lock helper in a loop. They count
' failed attempts against _maxFailures, then log and either prompt Retry/Cancel or return False.
' After a successful open they select an index order by the tag in string entry 30350, and on an
' exception they close the current area. The two Use subs open a table with sx_Use instead and
' prompt on every failed open.
Imports Apollo
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports Resources2
Imports SessionState
Imports AmountTools

Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Opens AppState.ReportExtraColumnV into FirstCursor2 and returns True once the lock helper
    ''' stops reporting failure and the tag order is set. It returns False if an exception is
    ''' raised, or if the failure limit is reached while be_quiet is False. With be_quiet True the
    ''' call never returns False for repeated failures: it loops until success or ends the
    ''' application on Cancel.
    ''' </summary>
    Public Function OpenReportExtraColumnVTable(Optional ByVal tent As String = "", Optional ByVal be_quiet As Boolean = True) As Boolean
        Try
            Dim cont As Integer = 0
            Dim ris As Boolean
            ' The cursor is zeroed before any attempt so that the catch block closes an area only
            ' when this call has stored a positive value in it.
            FirstCursor2 = 0
            ' The mode string decides the whole path: a match with string entry 70 uses the append
            ' lock helper and any other value, including the empty default, uses the read lock
            ' helper.
            If tent = StringTable.GetString2(70) Then
                Do
                    ' A True result is counted as a failed attempt and the loop tries again at
                    ' once; False ends the loop and lets the order be set.
                    ris = TryLockFileForAppend(AppState.ReportExtraColumnV, FirstCursor2, StringTable.GetString2(1265054), "", 0)
                    If ris = True Then
                        cont += 1
                        ' The limit is reached only when the count goes past _maxFailures. With
                        ' _maxFailures = 3, the fourth straight True result logs and prompts.
                        ' Because cont returns to 0, choosing Retry allows four more attempts
                        ' before the next prompt.
                        If cont > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnV & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                            cont = 0
                            ' A True value shows the Retry/Cancel box; False gives up at once with
                            ' False and leaves FirstCursor2 as the helper set it.
                            If be_quiet Then
                                ' Retry only closes the box and the Do loop goes on. Cancel closes
                                ' every open area and exits the application, so nothing after this
                                ' point runs.
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnV, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            Else
                Do
                    ris = TryLockFileForRead(AppState.ReportExtraColumnV, FirstCursor2, StringTable.GetString2(1265054), "", 0)
                    If ris = True Then
                        cont += 1
                        If cont > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnV & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                            cont = 0
                            If be_quiet Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnV, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            End If
            ' This is reached only after a successful lock. The order is applied to whatever area
            ' is current, so the helper is expected to leave the newly opened table selected.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' sx_Close acts on the current area, and a positive cursor is taken to mean the table
            ' was opened before the exception. The field is reset so later code does not treat it
            ' as open.
            If FirstCursor2 > 0 Then
                ApolloAPI.sx_Close()
                FirstCursor2 = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same retry, limit and prompt rules as OpenReportOwnerColumnTable, applied to AppState.ReportExtraColumnX
    ''' with ReportExtraColumnXArea.
    ''' </summary>
    Public Function OpenReportExtraColumnXTable(Optional ByVal tent As String = "", Optional ByVal be_quiet As Boolean = True) As Boolean
        Try
            Dim cont As Integer = 0
            Dim ris As Boolean
            ' Zeroed first for the same reason as in the V table open: the catch closes only when
            ' this field is above zero.
            ReportExtraColumnXArea = 0
            If tent = StringTable.GetString2(70) Then
                Do
                    ' The alias comes from string entry 1265064. The two branches differ only in
                    ' which lock helper they call.
                    ris = TryLockFileForAppend(AppState.ReportExtraColumnX, ReportExtraColumnXArea, StringTable.GetString2(1265064), "", 0)
                    If ris = True Then
                        cont += 1
                        If cont > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnX & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                            cont = 0
                            If be_quiet Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnX, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            Else
                Do
                    ris = TryLockFileForRead(AppState.ReportExtraColumnX, ReportExtraColumnXArea, StringTable.GetString2(1265064), "", 0)
                    If ris = True Then
                        cont += 1
                        If cont > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnX & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                            cont = 0
                            If be_quiet Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnX, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            End If
            ' The same tag entry 30350 is used for every table in this module, so each of these
            ' tables is expected to carry a tag by that name.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The failure return also covers errors from sx_SetOrder, which closes a table that
            ' was already opened.
            If ReportExtraColumnXArea > 0 Then
                ApolloAPI.sx_Close()
                ReportExtraColumnXArea = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same retry, limit and prompt rules as OpenReportOwnerColumnTable, applied to AppState.ReportExtraColumnU
    ''' with Setting47.
    ''' </summary>
    Public Function OpenReportExtraColumnUTable(Optional ByVal tent As String = "", Optional ByVal be_quiet As Boolean = True) As Boolean
        Try
            Dim cont As Integer = 0
            Dim ris As Boolean
            ' Setting47 serves as the area field for the U table, and it is zeroed before each
            ' call.
            Setting47 = 0
            If tent = StringTable.GetString2(70) Then
                Do
                    ' Alias entry 1265074 identifies this table; only the file, alias and area
                    ' field differ from the other open functions.
                    ris = TryLockFileForAppend(AppState.ReportExtraColumnU, Setting47, StringTable.GetString2(1265074), "", 0)
                    If ris = True Then
                        cont += 1
                        If cont > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnU & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                            cont = 0
                            If be_quiet Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnU, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            Else
                Do
                    ris = TryLockFileForRead(AppState.ReportExtraColumnU, Setting47, StringTable.GetString2(1265074), "", 0)
                    If ris = True Then
                        cont += 1
                        If cont > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnU & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                            cont = 0
                            If be_quiet Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnU, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            End If
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' When Setting47 is still zero, no close is attempted and the call just returns False.
            If Setting47 > 0 Then
                ApolloAPI.sx_Close()
                Setting47 = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Opens AppState.ReportExtraColumnY with sx_Use and keeps FirstUseResult as the result. Unlike
    ''' the Boolean openers it has no failure counter and no quiet mode, and it does not return
    ''' until the open succeeds or the user cancels.
    ''' </summary>
    Public Sub UseFirstArea(Optional ByVal tent As String = "")
        Dim ris As Boolean
        Do
            Dim fileName As String = AppState.ReportExtraColumnY
            ' Matching string entry 70 selects IsFileLocked; any other value waits through
            ' WaitForFileAccessible before the open is attempted.
            If tent = StringTable.GetString2(70) Then
                ris = IsFileLocked(fileName, False)
            Else
                ris = WaitForFileAccessible(fileName)
            End If

            ' The same comparison chooses the open mode passed to sx_Use: 2 for a match and 1
            ' otherwise. The last argument is 3 in both cases.
            If tent = StringTable.GetString2(70) Then
                FirstUseResult = ApolloAPI.sx_Use(AppState.ReportExtraColumnY, StringTable.GetString2(1265084), 2, 3)
            Else
                FirstUseResult = ApolloAPI.sx_Use(AppState.ReportExtraColumnY, StringTable.GetString2(1265084), 1, 3)
            End If

            ' Zero is treated as a failed open. Each failure prompts at once with message entry
            ' 265868, rather than after a count as in the functions above.
            If FirstUseResult = 0 Then
                ' Retry repeats the access check and the open. Cancel closes all areas and ends
                ' the application.
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.ReportExtraColumnY, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    ApolloAPI.sx_CloseAll()
                    AppHelpers.ExitApplication(False, "")
                End If
            Else
                ' Any nonzero result is kept in FirstUseResult and ends the loop. No index order
                ' is set here, so the table keeps whatever order sx_Use leaves.
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Opens AppState.ReportExtraColumnT with alias entry 1265094 and the same check, mode and
    ''' prompt rules as UseFirstArea, storing the result in SecondUseResult.
    ''' </summary>
    Public Sub UseSecondArea(Optional ByVal tent As String = "")
        Dim ris As Boolean
        Do
            Dim fileName As String = AppState.ReportExtraColumnT
            If tent = StringTable.GetString2(70) Then
                ris = IsFileLocked(fileName, False)
            Else
                ris = WaitForFileAccessible(fileName)
            End If

            If tent = StringTable.GetString2(70) Then
                SecondUseResult = ApolloAPI.sx_Use(AppState.ReportExtraColumnT, StringTable.GetString2(1265094), 2, 3)
            Else
                SecondUseResult = ApolloAPI.sx_Use(AppState.ReportExtraColumnT, StringTable.GetString2(1265094), 1, 3)
            End If

            ' A zero result repeats the prompt on every failure, and only Cancel ends the loop
            ' without a successful open.
            If SecondUseResult = 0 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.ReportExtraColumnT, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    ApolloAPI.sx_CloseAll()
                    AppHelpers.ExitApplication(False, "")
                End If
            Else
                Exit Do
            End If
        Loop
        ' Unlike UseFirstArea, this sub sets the 30350 tag order after a successful open, and the
        ' order applies to the current area.
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
    End Sub

    ''' <summary>
    ''' Same retry, limit and prompt rules as OpenReportOwnerColumnTable, applied to AppState.ReportExtraColumnW
    ''' with FourthCursor.
    ''' </summary>
    Public Function RunFourthPass(Optional ByVal tent As String = "", Optional ByVal be_quiet As Boolean = True) As Boolean
        Try
            Dim cont As Integer = 0
            Dim ris As Boolean
            ' FourthCursor is zeroed so its catch block can tell whether the W table reached an
            ' open area.
            FourthCursor = 0
            If tent = StringTable.GetString2(70) Then
                Do
                    ' Alias entry 1265104 identifies the W table. Mode string entry 70 again
                    ' selects the append lock over the read lock.
                    ris = TryLockFileForAppend(AppState.ReportExtraColumnW, FourthCursor, StringTable.GetString2(1265104), "", 0)
                    If ris = True Then
                        cont += 1
                        If cont > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnW & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                            cont = 0
                            If be_quiet Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnW, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            Else
                Do
                    ris = TryLockFileForRead(AppState.ReportExtraColumnW, FourthCursor, StringTable.GetString2(1265104), "", 0)
                    If ris = True Then
                        cont += 1
                        If cont > _maxFailures Then
                            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnW & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
                            cont = 0
                            If be_quiet Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnW, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            End If
            ' The order is set only after a successful lock, the same as for the V, X and U
            ' tables.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' The same cleanup as the other openers: close the current area only for a positive
            ' cursor, reset it, and return False.
            If FourthCursor > 0 Then
                ApolloAPI.sx_Close()
                FourthCursor = 0
            End If
            Return False
        End Try
        Return True
    End Function

End Module
End Namespace
