' Opens database tables into Apollo work areas, retrying while a table is held elsewhere, and
' stores each resulting area number in a public Short field of this module. EnsureFileReady first
' copies a template file into place when the target file is missing, then loops on sx_Use until
' that call returns a nonzero value. The four open functions follow one pattern: zero the area
' field, then call TryLockFileForAppend or TryLockFileForRead depending on whether mode equals a
' fixed string, and repeat while that call reports the file locked. After more than _maxFailures
' locked attempts they either ask the user, exiting the application on Cancel, or return False
' when askUser is False. All but RunCaptureLoop then set the active order by tag name, and any
' exception closes the area if its field is positive and returns False.
Imports AmountTools
Imports Resources2
Imports SessionState

Namespace Data
    Partial Module BatchRunner
        ''' <summary>
        ''' Area number that RunCaptureLoop writes back after each lock attempt; zero means nothing
        ''' is open, and its Catch closes the area only when this is positive.
        ''' </summary>
        Public ReaderPosition As Short
        Public Setting2 As Short
        Public Setting3 As Short
        ''' <summary>
        ''' Zero means OpenReportOutputTextTable has no open work area, and its catch block closes the
        ''' area only when this is positive.
        ''' </summary>
        Public ReportOutputTextArea As Short
        ''' <summary>
        ''' Area number that RunOrderedCapture writes back after each lock attempt on
        ''' AppState.ReportSourceTable; its Catch closes the area only when this is positive.
        ''' </summary>
        Public PrimaryPosition As Short
        ''' <summary>
        ''' Zero means OpenReportTertiaryTable has no open work area, and its catch block closes the area
        ''' only when this is positive.
        ''' </summary>
        Public ReportTertiaryTableArea As Short
        Public SecondCursor2 As Short
        Public FourthCursor2 As Short
        Public FifthCursor2 As Short
        Public Setting10 As Short
        Public LastIndexFourth As Short
        Public ReportDateColumnArea As Short
        Public Setting13 As Short
        Public LastIndexThird As Short
        Public LastIndexFifth As Short
        Public Setting16 As Short
        Public ReportSequenceColumnArea As Short
        Public ReportSectionColumnArea As Short
        Public Setting19 As Short
        Public ReportNoteColumnArea As Short
        Public ReportIdColumnArea As Short
        Public ReportTypeColumnArea As Short
        Public Setting23 As Short
        Public ReportRegionColumnArea As Short
        Public ReportOwnerColumnArea As Short
        Public SecondaryPageCursor As Short
        Public ReportExtraColumnBArea As Short
        Public ReportExtraColumnCArea As Short
        Public Setting29 As Short
        Public Setting30 As Short
        Public PrimaryPageCursor As Short
        Public Setting32 As Short
        Public QuaternaryPageCursor As Short
        Public EpsilonCursor As Short
        Public GammaCursor As Short
        Public AlphaCursor As Short
        Public QuinaryPageCursor As Short
        Public BetaCursor As Short
        Public DeltaCursor As Short
        Public ReportExtraColumnPArea As Short
        Public SecondCursor4 As Short
        Public ReportExtraColumnXArea As Short
        Public Setting43 As Short
        Public FourthCursor As Short
        Public ReportExtraColumnRArea As Short
        Public FirstCursor2 As Short
        Public Setting47 As Short
        Public FirstUseResult As Short
        Public ReportExtraColumnSArea As Short
        Public SecondUseResult As Short
        Public Setting51 As Short
        Public ReportExtraColumnAAArea As Short
        Public ReportExtraColumnABArea As Short
        Public ReportExtraColumnAFArea As Short
        Public ReportExtraColumnAEArea As Short
        Public ReportExtraColumnADArea As Short
        Public ReportExtraColumnACArea As Short
        Public ScanOffsetTertiary As Short
        Public Setting59 As Short
        Public ReportExtraColumnAHArea As Short
        Public ReportExtraColumnAKArea As Short
        Public ReportExtraColumnAJArea As Short
        Public Setting63 As Short
        Public Counter64 As Integer
        Public Counter65 As Integer
        Public PrimaryCursor As Short
        Public Setting67 As Short
        Public Setting68 As Short
        Public ReportExtraColumnARArea As Short
        Public ReportExtraColumnASArea As Short
        Public ReportExtraColumnATArea As Short
        Public ScanCursor As Short
        Public RouteCursor As Short
        Public Setting74 As Short
        Public BankCursor As Short
        Public LaneCursor As Short
        Public ScanCursorOne As Short
        Public ScanCursorTwo As Short
        Public ReportExtraColumnBBArea As Short
        Public ScanCursorThree As Short
        Public ScanCursorFour As Short
        Public ScanCursorFive As Short
        Public ReportExtraColumnBFArea As Short
        Public ReportExtraColumnBGArea As Short
        Public QuaternaryCursor As Short
        Public ReportExtraColumnBIArea As Short
        Public FirstPassCursor As Short
        Public SecondPassCursor As Short
        Public Setting89 As Short
        Public Setting90 As Short
        Public FifthFolderPathArea As Short
        Public SecondaryCursor As Short
        Public SecondFolderPathArea As Short
        Public FirstUseStatus As Short
        Public SecondUseStatus As Short
        Public Setting97 As Short
        Public Setting98 As Short
        Public Setting99 As Short
        Public Setting100 As Short
        Public Setting101 As Short
        Public Setting102 As Short
        Public Setting103 As Short
        Public Setting104 As Short
        Public Setting105 As Short
        Public Setting106 As Short
        Public Setting107 As Short
        Public Setting108 As Short
        Public Setting109 As Short
        Public Setting110 As Short
        Public FourthPassCursor As Short
        Public Setting112 As Short
        Public FifthPassCursor As Short
        Public Setting114 As Short
        Public NextNumeroLockFileArea As Short
        Public TabSerieLockFileArea As Short
        Public StatusLockFileArea As Short
        Public Setting118 As Short
        Public BlockCursorSix As Short
        Public Setting120 As Short
        Public Setting122 As Short
        Public Setting123 As Short
        Public Setting124 As Short
        Public Setting125 As Short
        Public Setting126 As Short
        Public Setting127 As Short
        Public Setting128 As Short
        Public Setting129 As Short
        Public PrimaryTablePathArea As Short
        Public Setting131 As Short
        Public TertiaryTablePathArea As Short
        Public QuaternaryTablePathArea As Short
        Public QuinaryTablePathArea As Short
        Public Setting135 As Short
        Public SecondFileNameArea As Short
        Public Setting137 As Short
        Public LastUseResult As Short
        Public Setting139 As Short
        Public SecondaryCursor6 As Short
        Public PrimaryCursor3 As Short
        Public Setting142 As Short
        Public QuaternaryCursor2 As Short
        Public Setting144 As Short
        Public Setting145 As Short
        ''' <summary>
        ''' Result of the last sx_Use call in EnsureFileReady; zero makes that method prompt and try
        ''' again, and any other value ends its loop.
        ''' </summary>
        Public FileUseResult As Short
        Public Setting147 As Short
        Public StatusText As String
        Public ErrorText As String
        Public Counter150 As Integer
        Public AltUseStatus As Integer
        Public PrimaryResult As Integer
        Public SecondaryResult As Integer
        Public TertiaryResult As Integer
        ''' <summary>
        ''' Limit on locked attempts before logging or prompting; the test is failures &gt;
        ''' _maxFailures, so with 5 it is the sixth locked attempt in a row that triggers it.
        ''' </summary>
        Private _maxFailures As Integer = 5
        Private CancelSource As New System.Threading.CancellationTokenSource()

        ''' <summary>
        ''' mode picks between IsFileLocked and WaitForFileAccessible and between the two sx_Use
        ''' calls below; it is passed ByRef but is never assigned here.
        ''' </summary>
        Public Sub EnsureFileReady(Optional ByRef mode As String = "")
            Dim filePath As String
            ' The template path and the target path share the client code and region prefix; the
            ' target also includes AppState.DefaultPageLabel, so each page label gets its own
            ' copy.
            Dim templatePath As String = AppState.ClientCode + AppState.ClientRegion + StringTable.GetString2(1264440)
            ' The target path is kept in AppState.ReportSpacerText, and the loop below reads that
            ' shared field again on every pass.
            AppState.ReportSpacerText = AppState.ClientCode + AppState.ClientRegion + AppState.DefaultPageLabel + StringTable.GetString2(1264464)

            ' The template is copied only when the target is missing, so an existing target file
            ' is left as it is; the overwrite flag cannot take effect on this path.
            If Not System.IO.File.Exists(AppState.ReportSpacerText) Then
                System.IO.File.Copy(templatePath, AppState.ReportSpacerText, True)
            End If

            ' No retry limit applies here: the loop ends on a nonzero sx_Use result, and a zero
            ' result prompts the user again on every pass.
            Do
                filePath = AppState.ReportSpacerText
                Dim isLocked As Boolean
                ' A mode equal to the string at index 70 uses IsFileLocked; any other value,
                ' including the empty default, calls WaitForFileAccessible instead.
                If mode = StringTable.GetString2(70) Then
                    isLocked = IsFileLocked(filePath)
                Else
                    isLocked = WaitForFileAccessible(filePath)
                End If
                ' The two sx_Use calls use the same path, alias string and fourth argument 3, and
                ' differ only in the third argument, 2 for the index-70 mode and 1 otherwise.
                If mode = StringTable.GetString2(70) Then
                    FileUseResult = Apollo.ApolloAPI.sx_Use(AppState.ReportSpacerText, StringTable.GetString2(1264490), 2, 3)
                Else
                    FileUseResult = Apollo.ApolloAPI.sx_Use(AppState.ReportSpacerText, StringTable.GetString2(1264490), 1, 3)
                End If

                ' Zero from sx_Use counts as failure: the message shows the target path, Cancel
                ' calls ExitApplication, and any other answer runs the loop again.
                If FileUseResult = 0 Then
                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + AppState.ReportSpacerText, MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(314510)) = MsgBoxResult.Cancel Then
                        AppHelpers.ExitApplication(False, "")
                    End If
                Else
                    Exit Do
                End If
            Loop

        End Sub

        ''' <summary>
        ''' Opens the table at tableFile, a path the caller supplies rather than one taken from
        ''' AppState, and leaves its area number in ReaderPosition. It returns True once a lock
        ''' attempt reports the file not locked and, unlike the other open functions here, sets no
        ''' order afterwards.
        ''' </summary>
        Public Function RunCaptureLoop(tableFile As String, Optional ByRef mode As String = "", Optional askUser As Boolean = True) As Boolean
            Try
                ' Zeroed first so that if the first attempt throws, the Catch sees zero and calls
                ' no sx_Close for an area this call never stored.
                ReaderPosition = 0
                Dim failures As Integer = 0
                Dim position As Integer
                Dim tagName As String
                Dim lockCode As Integer
                Dim isLocked As Boolean
                ' The index-70 mode goes through TryLockFileForAppend; every other value,
                ' including the empty default, uses TryLockFileForRead in the second loop.
                If mode = StringTable.GetString2(70) Then
                    Do

                        ' position carries the current area number into the lock call, and
                        ' whatever it holds afterwards is stored back into ReaderPosition, so each
                        ' retry starts from what the previous attempt left.
                        position = ReaderPosition
                        tagName = StringTable.GetString2(847792)

                        ' lockCode is set back to 0 before every attempt, so no value carries over
                        ' from an earlier pass.
                        lockCode = 0
                        isLocked = TryLockFileForAppend(tableFile, position, tagName, "", lockCode)
                        ' If the call leaves position outside the Short range, for example 40000,
                        ' CShort throws OverflowException, which goes to the Catch and makes the
                        ' function return False.
                        ReaderPosition = CShort(position)

                        ' True from the lock call means the file is still held and the loop tries
                        ' again; False ends the loop with the area number already stored.
                        If isLocked Then
                            failures += 1
                            ' Example: attempts 1 to 5 that come back locked only retry; on
                            ' attempt 6 failures is 6, which exceeds 5, so the log line is written
                            ' and the user is asked or False is returned.
                            If failures > _maxFailures Then
                                AppHelpers.WriteLog(StringTable.GetString2(1264506) + tableFile + StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                                ' Clearing the counter means that, after a non-Cancel answer, five
                                ' more locked attempts pass silently and the next log line and
                                ' prompt come on the twelfth attempt overall.
                                failures = 0
                                ' With askUser the message shows the table path; Cancel closes
                                ' every area with sx_CloseAll before ExitApplication, and any
                                ' other answer goes back round the loop.
                                If askUser Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264506) + tableFile + StringTable.GetString2(1264588), MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Else
                                    ' GoTo L0 jumps past the line that sets True, so the function
                                    ' returns False; ReaderPosition keeps what the last attempt
                                    ' stored and no area is closed on this path.
                                    RunCaptureLoop = False
                                    GoTo L0
                                End If

                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                Else
                    ' Same retry, log and prompt rules as the first loop, using TryLockFileForRead
                    ' on the same path and tag name.
                    Do

                        position = ReaderPosition
                        tagName = StringTable.GetString2(847792)

                        lockCode = 0
                        isLocked = TryLockFileForRead(tableFile, position, tagName, "", lockCode)
                        ReaderPosition = CShort(position)

                        If isLocked Then
                            failures += 1
                            If failures > _maxFailures Then
                                AppHelpers.WriteLog(StringTable.GetString2(1264506) + tableFile + StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                                failures = 0
                                If askUser Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264506) + tableFile + StringTable.GetString2(1264588), MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Else
                                    RunCaptureLoop = False
                                    GoTo L0
                                End If

                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                End If

            Catch ex As Exception
                ' An exception from a lock call, from CShort or from the prompt path arrives here;
                ' sx_Close runs only when an area number was stored, and the field is zeroed
                ' afterwards.
                If ReaderPosition > 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    ReaderPosition = 0
                End If
                RunCaptureLoop = False
                Exit Function
            End Try
            ' Reached only through Exit Do, that is, after an attempt that did not report the file
            ' locked.
            RunCaptureLoop = True
L0:
        End Function

        ''' <summary>
        ''' Works like RunCaptureLoop, but the path is always AppState.ReportSourceTable and the
        ''' area goes to PrimaryPosition; once the table is open it also sets the active order. mode
        ''' is passed ByVal here.
        ''' </summary>
        Public Function RunOrderedCapture(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
            Try
                PrimaryPosition = 0
                Dim failures As Integer = 0
                Dim position As Integer
                Dim tagName As String
                Dim lockCode As Integer
                Dim isLocked As Boolean
                If mode = StringTable.GetString2(70) Then
                    Do
                        ' The value left in position after the lock call becomes the new
                        ' PrimaryPosition, and CShort throws into the Catch if it does not fit in
                        ' a Short.
                        position = PrimaryPosition
                        tagName = StringTable.GetString2(847792)
                        lockCode = 0
                        isLocked = TryLockFileForAppend(AppState.ReportSourceTable, position, tagName, "", lockCode)
                        PrimaryPosition = CShort(position)
                        If isLocked Then
                            failures += 1
                            ' Five locked attempts are tolerated; the sixth logs and then prompts
                            ' or returns False, and the counter restarts from zero.
                            If failures > _maxFailures Then
                                AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.ReportSourceTable + StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                                failures = 0
                                If askUser Then
                                    ' This prompt shows only the prefix string and the table path,
                                    ' with none of the extra text that RunCaptureLoop appends to
                                    ' its prompt.
                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.ReportSourceTable, MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Else
                                    ' Returns False through L0 with the table neither closed nor
                                    ' ordered.
                                    RunOrderedCapture = False
                                    GoTo L0
                                End If

                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                Else
                    ' Same rules as the first loop, using TryLockFileForRead.
                    Do
                        position = PrimaryPosition
                        tagName = StringTable.GetString2(847792)
                        lockCode = 0
                        isLocked = TryLockFileForRead(AppState.ReportSourceTable, position, tagName, "", lockCode)
                        PrimaryPosition = CShort(position)
                        If isLocked Then
                            failures += 1
                            If failures > _maxFailures Then
                                AppHelpers.WriteLog(StringTable.GetString2(1264684) + AppState.ReportSourceTable + StringTable.GetString2(1264562) + _maxFailures.ToString() + Environment.NewLine, True, "")
                                failures = 0
                                If askUser Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.ReportSourceTable, MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Else
                                    RunOrderedCapture = False
                                    GoTo L0
                                End If

                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                End If
                ' Runs only after the open loop has ended: sx_TagArea looks up the order number
                ' for the tag name at index 30350 and sx_SetOrder makes it active. If either call
                ' throws, the Catch closes the area and the function returns False.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            Catch ex As Exception
                ' Closes the area only when a number was stored, then zeroes the field so that a
                ' later call starts from a clean state.
                If PrimaryPosition > 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    PrimaryPosition = 0
                End If
                RunOrderedCapture = False
                Exit Function
            End Try
            RunOrderedCapture = True
L0:
        End Function

        ''' <summary>
        ''' Opens AppState.ReportOutputText into ReportOutputTextArea with its own tag name, then
        ''' sets the same order as RunOrderedCapture. Unlike the two functions above, it writes no
        ''' log line when the retry limit is passed.
        ''' </summary>
        Public Function OpenReportOutputTextTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
            Try
                ReportOutputTextArea = 0
                Dim failures As Integer = 0
                Dim position As Integer
                Dim tagName As String
                Dim lockCode As Integer
                Dim isLocked As Boolean
                If mode = StringTable.GetString2(70) Then
                    Do
                        ' As above, the area number goes into the lock call and the value left
                        ' afterwards is stored back through CShort.
                        position = ReportOutputTextArea
                        tagName = StringTable.GetString2(847800)
                        lockCode = 0
                        isLocked = TryLockFileForAppend(AppState.ReportOutputText, position, tagName, "", lockCode)
                        ReportOutputTextArea = CShort(position)
                        If isLocked Then
                            failures += 1
                            ' Passing the limit leads straight to the prompt or to returning
                            ' False, with no call to WriteLog first.
                            If failures > _maxFailures Then
                                If askUser Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.ReportOutputText, MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Else
                                    ' Leaves through L0 without closing the area, so the function
                                    ' returns False and ReportOutputTextArea holds the last stored
                                    ' value.
                                    OpenReportOutputTextTable = False
                                    GoTo L0
                                End If

                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                Else
                    ' Same loop as above, using TryLockFileForRead.
                    Do
                        position = ReportOutputTextArea
                        tagName = StringTable.GetString2(847800)
                        lockCode = 0
                        isLocked = TryLockFileForRead(AppState.ReportOutputText, position, tagName, "", lockCode)
                        ReportOutputTextArea = CShort(position)
                        If isLocked Then
                            failures += 1
                            If failures > _maxFailures Then
                                If askUser Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.ReportOutputText, MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Else
                                    OpenReportOutputTextTable = False
                                    GoTo L0
                                End If

                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                End If
                ' The order is chosen by the tag name at index 30350, not by the tag name used to
                ' open this table.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            Catch ex As Exception
                If ReportOutputTextArea > 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    ReportOutputTextArea = 0
                End If
                OpenReportOutputTextTable = False
                Exit Function
            End Try
            ' Reached only after an attempt that did not report the file locked and after the
            ' order has been set.
            OpenReportOutputTextTable = True
L0:
        End Function

        ''' <summary>
        ''' Opens AppState.ReportTertiaryTable under the same rules as OpenReportOutputTextTable, with its
        ''' own tag name.
        ''' </summary>
        Public Function OpenReportTertiaryTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
            Try
                ReportTertiaryTableArea = 0
                Dim failures As Integer = 0
                Dim position As Integer
                Dim tagName As String
                Dim lockCode As Integer
                Dim isLocked As Boolean
                If mode = StringTable.GetString2(70) Then
                    Do
                        position = ReportTertiaryTableArea
                        ' The tag name here is the string at index 1264734, which differs from the
                        ' ones the other open functions use.
                        tagName = StringTable.GetString2(1264734)
                        lockCode = 0
                        isLocked = TryLockFileForAppend(AppState.ReportTertiaryTable, position, tagName, "", lockCode)
                        ReportTertiaryTableArea = CShort(position)
                        If isLocked Then
                            failures += 1
                            If failures > _maxFailures Then
                                ' As in OpenReportOutputTextTable, failures is never reset, so from the
                                ' sixth failed attempt on, every retry asks the user again.
                                If askUser Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.ReportTertiaryTable, MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Else
                                    OpenReportTertiaryTable = False
                                    GoTo L0
                                End If

                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                Else
                    Do
                        position = ReportTertiaryTableArea
                        tagName = StringTable.GetString2(1264734)
                        lockCode = 0
                        ' Any mode other than the index-70 string, including the empty default,
                        ' opens the table through TryLockFileForRead.
                        isLocked = TryLockFileForRead(AppState.ReportTertiaryTable, position, tagName, "", lockCode)
                        ReportTertiaryTableArea = CShort(position)
                        If isLocked Then
                            failures += 1
                            If failures > _maxFailures Then
                                If askUser Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) + AppState.ReportTertiaryTable, MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Else
                                    ' askUser False returns False here without closing the area.
                                    OpenReportTertiaryTable = False
                                    GoTo L0
                                End If

                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                End If
                ' The order is set only after a successful open; if this throws, the Catch closes
                ' ReportTertiaryTableArea.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            Catch ex As Exception
                If ReportTertiaryTableArea > 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    ReportTertiaryTableArea = 0
                End If
                OpenReportTertiaryTable = False
                Exit Function
            End Try
            ' Not reached through the GoTo L0 paths, which leave the function returning False.
            OpenReportTertiaryTable = True
L0:
        End Function

    End Module
End Namespace
