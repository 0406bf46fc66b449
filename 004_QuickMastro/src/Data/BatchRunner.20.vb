' Opens shared table files through the Apollo API with retry loops, and records each opened work
' area or status in module-level variables. The three Open*Table functions call a lock helper
' until it stops reporting failure. Once _maxFailures is exceeded they either prompt or return
' False. The Wait*Use subs repeat sx_Use until it returns nonzero, offering Retry or Cancel each
' time. Cancelling any prompt closes every area and ends the application. ResolveSourceFile builds
' a previous-period file name, checks that two files exist, and opens one of them into
' PreviousYearArea.
Imports Newtonsoft.Json

Imports QuickMastro.MsgBoxOverrides
Imports App.Launcher
Imports AmountTools
Imports Resources2
Imports SessionState

Namespace Data
Partial Module BatchRunner
  ''' <summary>
  ''' Area returned by sx_Use in ResolveSourceFile. A zero value means the open failed, and no order
  ''' is set on it in that case.
  ''' </summary>
  Public PreviousYearArea As Short

  ''' <summary>
  ''' Returns True once the file is locked and the order is set. It returns False when prompt is
  ''' False and the retries run out, or when any exception is caught.
  ''' </summary>
  Public Function OpenSecondFolderPathTable(Optional ByVal mode As String = "", Optional ByVal prompt As Boolean = True) As Boolean
    Try

      ' The area is reset first so that the catch block only closes an area opened by this call,
      ' not one left over from an earlier call.
      SecondFolderPathArea = 0
      Dim attempts = 0

      ' The mode picks the lock helper: the append-lock helper when mode matches string-table
      ' entry 70, and the read-lock helper for every other value, including the empty default.
      If mode = StringTable.GetString2(70) Then
        ' Do Until Not keeps looping while the helper returns True, so each True result counts as
        ' one failed attempt.
        Do Until Not TryLockFileForAppend(Bootstrapper.SecondFolderPath, SecondFolderPathArea, StringTable.GetString2(1266224), "", 0)
          attempts += 1
          ' The counter is never reset. Once it passes _maxFailures, every further failure shows
          ' the prompt again, and any answer other than Cancel goes on retrying.
          If attempts > _maxFailures Then
            If prompt Then
              If MsgBox(StringTable.GetString2(1264684) & Bootstrapper.SecondFolderPath, vbOKCancel + vbYesNo + vbCritical + vbQuestion, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Apollo.ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If

          End If
        Loop
      Else
        Do Until Not TryLockFileForRead(Bootstrapper.SecondFolderPath, SecondFolderPathArea, StringTable.GetString2(1266236), "", 0)
          attempts += 1
          If attempts > _maxFailures Then
            If prompt Then
              If MsgBox(StringTable.GetString2(1264684) & Bootstrapper.SecondFolderPath, vbOKCancel + vbYesNo + vbCritical + vbQuestion, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Apollo.ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      End If

      ' sx_SetOrder is reached only after the lock loop exits without returning, so the order tag
      ' is never applied to an area that was not locked.
      Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      ' An area is closed only when a positive value was recorded. It is then zeroed so that
      ' callers see no open area.
      If SecondFolderPathArea > 0 Then
        Apollo.ApolloAPI.sx_Close()
        SecondFolderPathArea = 0
      End If
      Return False
    End Try

    Return True
  End Function

  ''' <summary>
  ''' Same retry pattern as OpenSecondFolderPathTable, applied to ThirdFolderPath and SecondaryCursor.
  ''' </summary>
  Public Function OpenThirdFolderPathTable(Optional ByVal mode As String = "", Optional ByVal prompt As Boolean = True) As Boolean
    Try
      SecondaryCursor = 0
      Dim i As Integer = 0
      If mode = StringTable.GetString2(70) Then
        ' The same loop structure as the second-folder version, with its own path, area variable
        ' and lock names.
        Do Until Not TryLockFileForAppend(Bootstrapper.ThirdFolderPath, SecondaryCursor, StringTable.GetString2(1266246), "", 0)
          i += 1
          If i > _maxFailures Then
            If prompt Then
              If MsgBox(StringTable.GetString2(1264684) & Bootstrapper.ThirdFolderPath, vbOKCancel + vbYesNo + vbCritical + vbQuestion, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Apollo.ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If

          End If
        Loop
      Else
        Do Until Not TryLockFileForRead(Bootstrapper.ThirdFolderPath, SecondaryCursor, StringTable.GetString2(1266258), "", 0)

          i += 1
          If i > _maxFailures Then
            If prompt Then
              If MsgBox(StringTable.GetString2(1264684) & Bootstrapper.ThirdFolderPath, vbOKCancel + vbYesNo + vbCritical + vbQuestion, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Apollo.ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If

          End If
        Loop

      End If
      Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      If SecondaryCursor > 0 Then
        Apollo.ApolloAPI.sx_Close()
        SecondaryCursor = 0
      End If
      Return False
    End Try
    Return True
  End Function

  ''' <summary>
  ''' Loops until sx_Use opens FourthFolderPath with a nonzero status, or until the user cancels and
  ''' the application exits.
  ''' </summary>
  Public Sub WaitForPrimaryUse(Optional ByVal mode As String = "")
    Do

      ' The lock or accessibility check runs on every pass, before each sx_Use attempt.
      If mode = StringTable.GetString2(70) Then
        If IsFileLocked(Bootstrapper.FourthFolderPath, False) Then
        End If
      Else
        If WaitForFileAccessible(Bootstrapper.FourthFolderPath) Then
        End If
      End If

      If mode = StringTable.GetString2(70) Then
        ' The same mode test selects the open-mode argument: 2 when mode matches entry 70,
        ' otherwise 1. The result stays in FirstUseStatus after the loop.
        FirstUseStatus = Apollo.ApolloAPI.sx_Use(Bootstrapper.FourthFolderPath, StringTable.GetString2(1266268), 2, 3)
      Else
        FirstUseStatus = Apollo.ApolloAPI.sx_Use(Bootstrapper.FourthFolderPath, StringTable.GetString2(1266268), 1, 3)
      End If

      ' A zero status counts as failure. Retry runs the loop again and Cancel ends the
      ' application. Unlike the other two Wait subs, this one sets no order after success.
      If FirstUseStatus = 0 Then
        If MsgBox(StringTable.GetString2(265868) & Bootstrapper.FourthFolderPath, vbExclamation + vbRetryCancel, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
          Apollo.ApolloAPI.sx_CloseAll()
          AppHelpers.ExitApplication(False, "")
        End If
      Else
        Exit Do
      End If
    Loop
  End Sub

  ''' <summary>
  ''' Same retry pattern as OpenSecondFolderPathTable, applied to FifthFolderPath and FifthFolderPathArea.
  ''' </summary>
  Public Function OpenFifthFolderPathTable(Optional ByVal mode As String = "", Optional ByVal prompt As Boolean = True) As Boolean
    Try
      FifthFolderPathArea = 0

      Dim i As Integer = 0
      If mode = StringTable.GetString2(70) Then
        Do Until Not TryLockFileForAppend(Bootstrapper.FifthFolderPath, FifthFolderPathArea, StringTable.GetString2(1266278), "", 0)
          i += 1
          If i > _maxFailures Then
            If prompt Then
              If MsgBox(StringTable.GetString2(1264684) & Bootstrapper.FifthFolderPath, vbOKCancel + vbYesNo + vbCritical + vbQuestion, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Apollo.ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      Else
        Do Until Not TryLockFileForRead(Bootstrapper.FifthFolderPath, FifthFolderPathArea, StringTable.GetString2(1266290), "", 0)
          i += 1
          If i > _maxFailures Then
            If prompt Then
              If MsgBox(StringTable.GetString2(1264684) & Bootstrapper.FifthFolderPath, vbOKCancel + vbYesNo + vbCritical + vbQuestion, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Apollo.ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      End If
      Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      If FifthFolderPathArea > 0 Then
        Apollo.ApolloAPI.sx_Close()
        FifthFolderPathArea = 0
      End If
      Return False
    End Try
    Return True

  End Function

  ''' <summary>
  ''' Works the same way as WaitForPrimaryUse for SixthFolderPath, storing the status in
  ''' SecondUseStatus.
  ''' </summary>
  Public Sub WaitForSecondaryUse(Optional ByVal mode As String = "")

    Do
      If mode = StringTable.GetString2(70) Then
        If IsFileLocked(Bootstrapper.SixthFolderPath, False) Then
        End If
      Else
        If WaitForFileAccessible(Bootstrapper.SixthFolderPath) Then
        End If
      End If

      If mode = StringTable.GetString2(70) Then
        SecondUseStatus = Apollo.ApolloAPI.sx_Use(Bootstrapper.SixthFolderPath, StringTable.GetString2(1266300), 2, 3)
      Else
        SecondUseStatus = Apollo.ApolloAPI.sx_Use(Bootstrapper.SixthFolderPath, StringTable.GetString2(1266300), 1, 3)
      End If

      If SecondUseStatus = 0 Then
        If MsgBox(StringTable.GetString2(265868) & Bootstrapper.SixthFolderPath, vbExclamation + vbRetryCancel, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
          Apollo.ApolloAPI.sx_CloseAll()
          AppHelpers.ExitApplication(False, "")
        End If
      Else
        Exit Do
      End If
    Loop
    ' The order is set only after sx_Use has returned a nonzero status.
    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
  End Sub

  ''' <summary>
  ''' Works the same way for SeventhFolderPath, but stores the sx_Use status in Setting97.
  ''' </summary>
  Public Sub WaitForTertiaryUse(Optional ByVal mode As String = "")
    Do
      If mode = StringTable.GetString2(70) Then
        If IsFileLocked(Bootstrapper.SeventhFolderPath, False) Then
        End If
      Else
        If WaitForFileAccessible(Bootstrapper.SeventhFolderPath) Then
        End If
      End If
      If mode = StringTable.GetString2(70) Then
        Setting97 = Apollo.ApolloAPI.sx_Use(Bootstrapper.SeventhFolderPath, StringTable.GetString2(1266310), 2, 3)
      Else
        Setting97 = Apollo.ApolloAPI.sx_Use(Bootstrapper.SeventhFolderPath, StringTable.GetString2(1266310), 1, 3)
      End If
      If Setting97 = 0 Then
        If MsgBox(StringTable.GetString2(265868) & Bootstrapper.SeventhFolderPath, vbExclamation + vbRetryCancel, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
          Apollo.ApolloAPI.sx_CloseAll()
          AppHelpers.ExitApplication(False, "")
        End If
      Else
        Exit Do
      End If
    Loop
    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
  End Sub

  ''' <summary>
  ''' result is 0 when both files exist and the first is opened. It is 3 when a file is missing and
  ''' the user answers OK, and 99 when the user cancels or the first file cannot be opened.
  ''' </summary>
  Public Sub ResolveSourceFile(ByRef result As Integer, Optional ByVal yearText As String = "")
    result = 0
    ' By default the period is ClientNote minus one. For example, a ClientNote of "15" gives
    ' Str(14), which is " 14" with a leading space; Val then turns that back into 14.
    If yearText = "" Then yearText = Str(Val(AppState.ClientNote) - 1#)
    ' The period is parsed again with Val and formatted with the string-table format, so the
    ' leading space produced by Str never reaches the file name.
    Dim esercizio As String = Val(yearText).ToString(StringTable.GetString2(498))
    ' Both names join the same client fields and the formatted period and differ only in their
    ' suffix. They are upper-cased before being checked with Dir.
    Dim p2file As String = UCase(AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & esercizio & StringTable.GetString2(90252))
    Dim p1file As String = UCase(AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & esercizio & StringTable.GetString2(177568))

    ' p2file is checked first. If it is missing, p1file is never checked: OK gives 3 and Cancel
    ' gives 99.
    If Dir(p2file) = "" Then
      If MsgBox(StringTable.GetString2(90264) & _
                p2file & _
                StringTable.GetString2(1266320) & esercizio, vbOKCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
        result = 3
        Exit Sub
      End If
      result = 99
      Exit Sub
    End If

    ' p1file is checked only after p2file exists, and only for existence; it is never opened here.
    If Dir(p1file) = "" Then
      If MsgBox(StringTable.GetString2(1266424) & _
                p1file & _
                StringTable.GetString2(1266474) & esercizio, vbOKCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
        result = 3
        Exit Sub
      End If

      result = 99
      Return
    End If

    ' A zero PreviousYearArea means the open failed, so the order is not set.
    PreviousYearArea = Apollo.ApolloAPI.sx_Use(p2file, StringTable.GetString2(522870), 0, 3)
    ' Only p2file is opened. Because the open result is tested directly, a file that exists but
    ' cannot be opened also yields 99.
    If PreviousYearArea = 0 Then
      result = 99
      Exit Sub
    End If

    ' The order is set only after PreviousYearArea is known to be nonzero, which leaves result at
    ' 0.
    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

  End Sub

End Module
End Namespace
