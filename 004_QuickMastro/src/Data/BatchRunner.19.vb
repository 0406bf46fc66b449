' Opens the application's Apollo tables with retries, packs the current table, and probes files
' and directories for availability. UseDatabase, TryOpenUniqueFile, UseFileWithRetry and
' AcquireDatabaseLock loop until ApolloAPI.sx_Use yields a work area. Some of them go through the
' two TryLockFile helpers, and the others run a probe before sx_Use. Each one asks the user after
' repeated failure and exits on Cancel. The TryLockFile helpers return False on success and True
' on failure, and report why through the ByRef DBlockName and DBlockNum. Two module fields,
' RecordIndex and LastUseResult2, hold work-area numbers for the open routines.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports App.Launcher
Imports AmountTools
Imports CodeValues

Namespace Data
    Module BatchRunner

        ''' <summary>
        ''' Work area returned by the last sx_Use in AcquireDatabaseLock; zero makes the loop there
        ''' prompt and try again.
        ''' </summary>
        Public LastUseResult2 As Short
        ''' <summary>
        ''' Reset to zero at the start of UseDatabase and handed to the TryLockFile helpers as their
        ''' work-area output.
        ''' </summary>
        Public RecordIndex As Short

        ''' <summary>
        ''' Opens AppState.DatabasePath in append mode when ControlloUso matches string 70,
        ''' otherwise in read mode, then selects order tag 30350. Returns False only when retry is
        ''' False and more than _maxFailures attempts fail; every other path returns True, including
        ''' one where an exception is swallowed below.
        ''' </summary>
        Public Function UseDatabase(Optional ControlloUso As String = "", Optional retry As Boolean = True) As Boolean

            Try

                RecordIndex = 0

                Dim ntentativi As Integer = 0

                If ControlloUso = StringTable.GetString2(70) Then

                    ' The helper returns True while the open fails, so the loop keeps retrying;
                    ' past _maxFailures the user is asked on every further pass until success or
                    ' Cancel.
                    While TryLockFileForAppend(AppState.DatabasePath, RecordIndex, StringTable.GetString2(1265596), "")

                        ntentativi += 1

                        If ntentativi > _maxFailures Then

                            If retry Then

                                ' Any answer other than Cancel falls through and the loop tries
                                ' again; Cancel closes all Apollo areas before exiting the
                                ' application.
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.DatabasePath, vbOKCancel Or vbYesNo Or vbCritical Or vbQuestion, StringTable.GetString2(1720)) = vbCancel Then

                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")

                                End If

                            Else

                                Return False

                            End If

                        End If

                    End While

                Else

                    ' Same retry scheme as the append branch, but the helper opens for reading and
                    ' throws FileNotFoundException for a missing file, which the Catch below
                    ' absorbs.
                    While TryLockFileForRead(AppState.DatabasePath, RecordIndex, StringTable.GetString2(1265596), "")

                        ntentativi += 1

                        If ntentativi > _maxFailures Then

                            If retry Then

                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.DatabasePath, vbOKCancel Or vbYesNo Or vbCritical Or vbQuestion, StringTable.GetString2(1720)) = vbCancel Then

                                    Apollo.ApolloAPI.sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")

                                End If

                            Else

                                Return False

                            End If

                        End If

                    End While

                End If

                ' Reached once the lock loop ends, setting the active index order from the tag
                ' name in string 30350.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            Catch ex As Exception

            End Try

            Return True

        End Function

        ''' <summary>
        ''' If sx_Locked(0) is nonzero it shows a message, busy-waits about two seconds and checks
        ''' again. Otherwise it tries a file lock, then either packs and unlocks or reports the
        ''' failure. The outer loop therefore ends after the first file-lock attempt, successful or
        ''' not.
        ''' </summary>
        Public Sub PackDatabase()

            While True

                If (ApolloAPI.sx_Locked(0)) <> 0 Then

                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684), vbInformation, StringTable.GetString2(1720))

                    Dim lastSecond As Integer
                    ' The target second is two past the current one, wrapped near the minute's
                    ' end: at second 30 Nextt becomes 32; at second 58, 59 > 58 resets it to 1,
                    ' then it becomes 2.
                    Dim Nextt As Integer = (Second(TimeOfDay) + 1)

                    If Nextt > 58 Then

                        Nextt = 1

                    End If

                    Nextt += 1

                    ' Spins without sleeping until the clock second passes Nextt.
                    While True

                        lastSecond = Second(TimeOfDay)

                        If lastSecond > Nextt Then

                            Exit While

                        End If

                        ' Nextt is 59 only when the wait started at second 57; no second can
                        ' exceed 59, so this branch ends the wait as soon as the second is above
                        ' 1.
                        If Nextt > 58 Then

                            If (lastSecond > 1) Then

                                Exit While

                            End If

                        End If

                    End While

                Else

                    ' A nonzero sx_Flock means the file lock was obtained, so pack and release it
                    ' before leaving.
                    If ApolloAPI.sx_Flock() <> 0 Then

                        ApolloAPI.sx_Pack()
                        ApolloAPI.sx_Unlock(0)

                        Exit While

                    Else

                        MsgBoxOverrides.MsgBox(StringTable.GetString2(1265608), vbCritical, StringTable.GetString2(2244))

                    End If

                    ' Reached after a failed file lock, so that failure is reported once and not
                    ' retried.
                    Exit While

                End If

            End While

        End Sub

        ''' <summary>
        ''' Opens aDbfPath under a randomly suffixed alias and returns the positive work area. The
        ''' loop repeats until the area is positive, showing DBlockName on each failure. On Cancel
        ''' it closes all areas and ends the program with End.
        ''' </summary>
        Public Function TryOpenUniqueFile(aDbfPath As String, Optional ByVal funcPath As String = "", Optional aTipologia As String = "X") As Integer

            Dim DbPath As String
            Dim lRisultato As Integer = -1

            Do

                DbPath = aDbfPath

                Dim genStr = New Random()
                ' Random.Next's upper bound is exclusive, so the suffix is 1 through 49999,
                ' formatted with string 894 and appended to prefix 1265636.
                Dim piped_name = StringTable.GetString2(1265636) + genStr.Next(1, 50000).ToString(StringTable.GetString2(894))
                Dim DBlockName = ""
                Dim DBlockNum = 0

                If funcPath = StringTable.GetString2(70) Then

                    ' The append helper leaves the opened area in lRisultato on success and -1 on
                    ' failure, so the empty body is enough; the test below decides.
                    If TryLockFileForAppend(DbPath, lRisultato, piped_name, DBlockName, DBlockNum) Then

                    End If

                Else

                    ' The read helper returns True on failure, so lRisultato is forced to -1 then.
                    ' DBlockName is not passed, so the prompt below shows an empty text in read
                    ' mode. A missing file throws out of this function.
                    If TryLockFileForRead(DbPath, lRisultato, piped_name, "", 0) Then lRisultato = -1

                End If

                If lRisultato > 0 Then Exit Do

                ' Any answer but Cancel retries with a new random alias.
                If MsgBoxOverrides.MsgBox(DBlockName, vbOKCancel Or vbYesNo Or vbCritical Or vbQuestion, StringTable.GetString2(1720)) = vbCancel Then

                    Apollo.ApolloAPI.sx_CloseAll()
                    End

                End If

            Loop

            TryOpenUniqueFile = lRisultato

        End Function

        ''' <summary>
        ''' Cerca di aprire in readonly o readwrite, il secondo parametro si può lasciare vuoto
        ''' </summary>
        Public Function UseFileWithRetry(aDbfPath As String, Optional ByVal funcPath As String = "") As Integer
            ' lOk receives the probe result but the open below runs either way; in read mode the
            ' probe blocks until the file is readable.
            Dim lOk As Boolean
            Dim DbPath As String

            Do

                DbPath = aDbfPath

                If funcPath = StringTable.GetString2(70) Then

                    lOk = IsFileLocked(DbPath)

                Else

                    lOk = WaitForFileAccessible(DbPath)

                End If

                Dim genStr = New Random()


                If funcPath = StringTable.GetString2(70) Then

                    ' Append mode uses 2 and read mode 1, matching the TryLockFile helpers; a zero
                    ' result means failure and triggers the prompt.
                    UseFileWithRetry = Apollo.ApolloAPI.sx_Use(aDbfPath, StringTable.GetString2(1265652) & genStr.Next(1, 50000).ToString(), 2, 3)

                Else

                    UseFileWithRetry = Apollo.ApolloAPI.sx_Use(aDbfPath, StringTable.GetString2(1265652) & genStr.Next(1, 50000).ToString(), 1, 3)

                End If

                If UseFileWithRetry <> 0 Then Exit Do

                ' Any answer but Cancel loops back to probe and open again under a new alias.
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & aDbfPath, vbOKCancel Or vbYesNo Or vbCritical Or vbQuestion, StringTable.GetString2(1720)) = vbCancel Then

                    Apollo.ApolloAPI.sx_CloseAll()
                    AppHelpers.ExitApplication(False, "")

                    'Rientro subito dentro

                End If

            Loop

        End Function

        ''' <summary>
        ''' Tries sx_Use in mode 2 and returns False when a positive work area lands in OutAreaNo,
        ''' otherwise True. Sets the error level to 0 and the lock timeout to 2, and restores the
        ''' prior error level before both exits.
        ''' </summary>
        Public Function TryLockFileForAppend(ByVal DbPath As String, ByRef OutAreaNo As Integer, ByVal CodeBlock As String, Optional ByRef DBlockName As String = "", Optional ByRef DBlockNum As Integer = 0) As Boolean
            TryLockFileForAppend = True

            OutAreaNo = -1

            Dim vOLDErrorLevel As Short
            ' sx_ErrorLevel returns the prior level, which is restored before every return.
            vOLDErrorLevel = Apollo.ApolloAPI.sx_ErrorLevel(1)
            Apollo.ApolloAPI.sx_ErrorLevel(0)

            Apollo.ApolloAPI.sx_SetLockTimeout(2)

            Dim vBallBuster As Boolean

            Dim vNotFound As Boolean
            Dim TryAccess As Boolean

            'PROVO AD APRIRE

            Dim fail As Integer

            Do

                OutAreaNo = Apollo.ApolloAPI.sx_Use(DbPath, CodeBlock, 2, 3)
                If OutAreaNo > 0 Then

                    TryLockFileForAppend = False
                    DBlockNum = 0

                    Apollo.ApolloAPI.sx_ErrorLevel(vOLDErrorLevel)
                    Exit Function

                End If

                'Nuovo sistema

                TryAccess = True

                ' When the Apollo open fails, a plain .NET open for writing sorts the cause:
                ' missing file, sharing or I/O error, denied access, or anything else.
                Try
                    ' FileMode.Open creates nothing, so a missing file reaches the not-found
                    ' handling below.
                    Using fileToWrite As FileStream = New FileStream(DbPath, FileMode.Open, FileAccess.Write)
                        Using reader As StreamReader = New StreamReader(fileToWrite)
                        End Using
                    End Using

                Catch ex4 As FileNotFoundException
                    vNotFound = True
                    DBlockName = StringTable.GetString2(1265672) & DbPath
                    ' A missing file prompts at once; unless an earlier pass set vBallBuster, the
                    ' loop then stops with DBlockNum -2.
                    If MsgBoxOverrides.MsgBox(DBlockName, vbOKCancel Or vbYesNo Or vbCritical Or vbQuestion, StringTable.GetString2(1720)) = vbCancel Then

                        Apollo.ApolloAPI.sx_CloseAll()
                        AppHelpers.ExitApplication(False, "")

                        'Rientro subito dentro

                    End If

                Catch ex3 As IOException

                    ' Sharing or I/O errors are retried after 50 ms; the message is searched for
                    ' string 1265752 to pick between two texts.
                    vBallBuster = True
                    If ex3.Message.Contains(StringTable.GetString2(1265752)) Then

                        DBlockName = StringTable.GetString2(1265810) & DbPath

                    Else

                        DBlockName = StringTable.GetString2(1265934) & ex3.Message & StringTable.GetString2(1866) & DbPath

                    End If


                Catch ex2 As UnauthorizedAccessException
                    vBallBuster = True

                    DBlockName = StringTable.GetString2(1265970)

                Catch ex As Exception
                    DBlockName = StringTable.GetString2(1266036) & ex.Message & StringTable.GetString2(1866) & DbPath

                End Try

                ' vBallBuster is never cleared inside the loop, so once set every later pass
                ' sleeps and counts. The loop ends on a successful sx_Use or when fail reaches 11,
                ' about 550 ms of sleeping.
                If vBallBuster Then

                    Threading.Thread.Sleep(50)

                    fail += 1

                Else

                    ' A missing file, another exception, or a .NET open that worked while sx_Use
                    ' failed all stop without more tries.
                    Exit Do

                End If

                If fail > 10 Then

                    Exit Do
                End If

            Loop

            Apollo.ApolloAPI.sx_ErrorLevel(vOLDErrorLevel)

            TryLockFileForAppend = True

            ' DBlockNum codes: -1 busy or denied, -2 not found, -3 otherwise; -1 wins when both
            ' flags are set because it is assigned last.
            DBlockNum = -3

            If vNotFound Then DBlockNum = -2
            If vBallBuster Then DBlockNum = -1

        End Function

        ''' <summary>
        ''' Mirrors TryLockFileForAppend with mode 1 and read access, but zeroes DBlockNum at entry.
        ''' When the file is missing it throws FileNotFoundException carrying DBlockName instead of
        ''' returning.
        ''' </summary>
        Public Function TryLockFileForRead(ByVal DbPath As String, ByRef OutAreaNo As Integer, ByVal CodeBlock As String, Optional ByRef DBlockName As String = "", Optional ByRef DBlockNum As Integer = 0) As Boolean
            TryLockFileForRead = True

            OutAreaNo = -1
            DBlockNum = 0

            Dim vOLDErrorLevel As Short
            vOLDErrorLevel = Apollo.ApolloAPI.sx_ErrorLevel(1)
            Apollo.ApolloAPI.sx_ErrorLevel(0)

            Apollo.ApolloAPI.sx_SetLockTimeout(2)

            Dim vBallBuster As Boolean

            Dim vNotFound As Boolean
            Dim TryAccess As Boolean

            'PROVO AD APRIRE

            Dim fail As Integer

            Do

                OutAreaNo = Apollo.ApolloAPI.sx_Use(DbPath, CodeBlock, 1, 3)
                If OutAreaNo > 0 Then

                    TryLockFileForRead = False
                    DBlockNum = 0

                    Apollo.ApolloAPI.sx_ErrorLevel(vOLDErrorLevel)
                    Exit Function

                End If

                'Nuovo sistema

                TryAccess = True

                Try
                    Using fileToWrite As FileStream = New FileStream(DbPath, FileMode.Open, FileAccess.Read)
                        Using reader As StreamReader = New StreamReader(fileToWrite)
                        End Using
                    End Using

                Catch ex4 As FileNotFoundException
                    vNotFound = True
                    DBlockName = StringTable.GetString2(1265672) & DbPath
                    If MsgBoxOverrides.MsgBox(DBlockName, vbOKCancel Or vbYesNo Or vbCritical Or vbQuestion, StringTable.GetString2(1720)) = vbCancel Then

                        Apollo.ApolloAPI.sx_CloseAll()
                        AppHelpers.ExitApplication(False, "")

                        'Rientro subito dentro

                    End If


                Catch ex3 As IOException

                    vBallBuster = True
                    If ex3.Message.Contains(StringTable.GetString2(1265752)) Then

                        DBlockName = StringTable.GetString2(1265810) & DbPath

                    Else

                        DBlockName = StringTable.GetString2(1265934) & ex3.Message & StringTable.GetString2(1866) & DbPath

                    End If


                Catch ex2 As UnauthorizedAccessException
                    vBallBuster = True

                    DBlockName = StringTable.GetString2(1265970)

                Catch ex As Exception
                    DBlockName = StringTable.GetString2(1266036) & ex.Message & StringTable.GetString2(1866) & DbPath

                End Try

                If vBallBuster Then

                    Threading.Thread.Sleep(50)

                    fail += 1

                Else

                    Exit Do

                End If

                If fail > 10 Then

                    Exit Do
                End If

            Loop

            Apollo.ApolloAPI.sx_ErrorLevel(vOLDErrorLevel)

            TryLockFileForRead = True

            DBlockNum = -3

            If vBallBuster Then DBlockNum = -1
            ' Assigned after the busy code, so not-found overrides it; the throw reaches the
            ' caller, where UseDatabase's Catch absorbs it and returns True.
            If vNotFound Then DBlockNum = -2 : TryLockFileForRead = False : Throw New FileNotFoundException(DBlockName)

        End Function

        ''' <summary>
        ''' Polls for exclusive read-write access every 50 ms, returning False once the file opens
        ''' with FileShare.None and True after 16 failed tries (about 800 ms). A missing file raises
        ''' FileNotFoundException, an IOException, so it counts as locked; other exception types
        ''' propagate.
        ''' </summary>
        Public Function WaitUntilFileUnlocked(ByVal DbPath As String, ByRef OutAreaNo As Integer, ByVal CodeBlock As String) As Boolean

            Dim tryFail As Integer
            Dim testError As Integer
            Dim ao As Boolean = True

            ao = True

            Do

                Try
                    Using fileToWrite As FileStream = File.Open(DbPath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                        fileToWrite.Close()
                    End Using

                    testError = 0
                    WaitUntilFileUnlocked = False
                    Exit Do

                Catch ex As IOException

                    testError = 200

                End Try
                Threading.Thread.Sleep(50)

                tryFail += 1

                ' tryFail reaches 16 after the sixteenth failure.
                If tryFail > 15 Then
                    WaitUntilFileUnlocked = True
                    Exit Do
                End If

            Loop

        End Function

        ''' <summary>
        ''' Returns False at once if the file does not exist; otherwise blocks until it opens for
        ''' input and returns True. On Error Resume Next lets FileOpen failures be read from
        ''' Err.Number.
        ''' </summary>
        Public Function WaitForFileAccessible(ByVal aDbPath As String) As Boolean
            On Error Resume Next

            Dim attempts As Short = 0
            WaitForFileAccessible = False

            If DataHelper.FileExists(aDbPath) Then

                Do

                    Err.Clear()
                    Dim handle As Short = FreeFile()
                    FileOpen(handle, aDbPath, OpenMode.Input)
                    If Err.Number = 0 Then
                        FileClose(handle)
                        WaitForFileAccessible = True
                        Exit Do
                    End If
                    FileClose(handle)

                    attempts += 1
                    ' After 21 failed tries, about 6.3 s at 300 ms each, the user is asked; any
                    ' answer but Cancel resets the count for another round.
                    If attempts > 20 Then
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1266078) & aDbPath & StringTable.GetString2(1266122), vbOKCancel Or vbYesNo Or vbInformation, StringTable.GetString2(1720)) = vbCancel Then

                            Apollo.ApolloAPI.sx_CloseAll()
                            AppHelpers.ExitApplication(False, "")

                            'Rientro subito dentro

                        End If
                        attempts = 0
                    End If
                    ' Pumps the message loop so the window stays responsive while waiting.
                    Application.DoEvents()
                    Threading.Thread.Sleep(300)

                Loop

            Else
                WaitForFileAccessible = False
            End If

        End Function

        ''' <summary>
        ''' True when the file cannot be opened for exclusive read-write, including when it is
        ''' missing, which also sets IsNotFound. Only IOException and its subclass
        ''' FileNotFoundException are caught, so other failures propagate.
        ''' </summary>
        Public Function IsFileLocked(ByVal aDbPath As String, Optional ByRef IsNotFound As Boolean = False) As Boolean
            IsFileLocked = False

            IsNotFound = False

            Try
                Using fileToWrite As FileStream = New FileStream(aDbPath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                End Using
            Catch ex4 As FileNotFoundException
                IsNotFound = True
                Return True

            Catch ex As IOException
                Return True

            End Try

            Return False

        End Function

        ''' <summary>
        ''' Returns False for a path that is not an existing directory. Otherwise it retries a
        ''' FileOpen with LockRead every 150 ms and asks the user after 11 failures; Cancel makes it
        ''' return True instead of exiting.
        ''' </summary>
        Public Function IsDirectoryLocked(ByVal aDbPath As String) As Boolean
            On Error Resume Next

            Dim attempts As Short = 0
            If Directory.Exists(aDbPath) Then

                Do

                    Err.Clear()

                    ' Set before each try so the result stays True unless the open succeeds.
                    IsDirectoryLocked = True

                    Dim handle As Short = FreeFile()
                    FileOpen(handle, aDbPath, OpenMode.Input, OpenAccess.Default, OpenShare.LockRead)
                    If Err.Number = 0 Then
                        FileClose(handle)
                        IsDirectoryLocked = False
                        Exit Do
                    End If
                    FileClose(handle)

                    attempts += 1
                    If attempts > 10 Then
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1266078) & aDbPath & StringTable.GetString2(1266122), vbOKCancel Or vbYesNo Or vbInformation, StringTable.GetString2(1720)) = vbCancel Then
                            IsDirectoryLocked = True
                            Exit Do
                        End If
                        attempts = 0
                    End If
                    Application.DoEvents()
                    Threading.Thread.Sleep(150)

                Loop

            Else
                IsDirectoryLocked = False
            End If

        End Function

        ''' <summary>
        ''' Opens Bootstrapper.FirstFolderFile much like UseFileWithRetry, but under the fixed alias
        ''' from string 1266214, storing the work area in LastUseResult2. It then selects order tag
        ''' 30350. Its prompt offers Retry or Cancel, and Cancel exits the application.
        ''' </summary>
        Public Sub AcquireDatabaseLock(Optional ControlloPath As String = "")

            Do

                Dim amiExist As Boolean
                Dim BuildDB As String = Bootstrapper.FirstFolderFile

                ' In append mode the probe only tests for exclusive access; in read mode it waits
                ' until the file is readable, or returns at once if it is absent.
                If ControlloPath = StringTable.GetString2(70) Then

                    amiExist = IsFileLocked(BuildDB)

                Else

                    amiExist = WaitForFileAccessible(BuildDB)

                End If

                If ControlloPath = StringTable.GetString2(70) Then

                    LastUseResult2 = Apollo.ApolloAPI.sx_Use(Bootstrapper.FirstFolderFile, StringTable.GetString2(1266214), 2, 3)

                Else

                    LastUseResult2 = Apollo.ApolloAPI.sx_Use(Bootstrapper.FirstFolderFile, StringTable.GetString2(1266214), 1, 3)

                End If

                If LastUseResult2 <> 0 Then Exit Do

                If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & Bootstrapper.FirstFolderFile, vbRetryCancel + vbExclamation, StringTable.GetString2(1720)) = vbCancel Then

                    Apollo.ApolloAPI.sx_CloseAll()
                    AppHelpers.ExitApplication(False, "")

                    'Rientro subito dentro

                End If

            Loop

            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        End Sub

    End Module
End Namespace
