' Six routines open a data source for one scan pass each. Each pairs one AppState source with its
' own module-level cursor field and its own string-table entry. A routine zeroes its cursor, then
' calls TryLockFileForAppend or TryLockFileForRead, chosen by GetFrom, until the call returns
' False. If the call returns True more than _maxFailures times in a row, the routine either
' prompts the user to retry or quit, or, with ShowError off, returns False. After the loop ends,
' every routine applies sx_SetOrder with the same tag lookup; any exception closes a nonzero
' cursor, clears it and yields False.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports QuickMastro.MsgBoxOverrides
Imports Resources2
Imports SessionState

Namespace Data
Partial Module BatchRunner

  ''' <summary>
  ''' Returns True only when the lock loop ends on a False result and the ordering call raises
  ''' nothing. False comes from the silent threshold branch or from any exception.
  ''' </summary>
  Public Function RunPrimaryScanWithRetry(Optional ByVal GetFrom As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
    ' ****************************************************************************************************
    ' Funzione esegue la Select per il documento corrente.
    ' Ritorna True in caso di successo.
    ' ****************************************************************************************************

    Try
      ' Zeroed before the first attempt so the catch block can tell whether a cursor was recorded;
      ' a value still at zero there means sx_Close is skipped.
      FirstPassCursor = 0
      ' Counts consecutive True results from the lock call; being local, it starts from zero on
      ' every call to this routine.
      Dim Retry = 0
      ' When GetFrom matches string-table entry 70, the append-style lock call is used; any other
      ' value uses the read-style call with otherwise identical arguments.
      If GetFrom = StringTable.GetString2(70) Then 'Leggi dalla tabella ConHead plugin_Doc
        Do While TryLockFileForAppend(AppState.ReportExtraColumnBJ, FirstPassCursor, StringTable.GetString2(1265444), "", 0)
          Retry += 1
          ' Worked example: with _maxFailures at 3, the fourth True return raises Retry to 4 and
          ' enters this block; resetting it to 0 means a Retry click allows four more attempts
          ' before the next prompt.
          If Retry > _maxFailures Then
            ' A log line naming the source and the threshold is written on every crossing, so each
            ' Retry click that is followed by another run of failures adds one more entry.
            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnBJ & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
            Retry = 0
            If ShowError Then
              ' Choosing Retry falls through and keeps the loop running; only Cancel closes all
              ' open areas and exits the application.
              If MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnBJ, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              ' With prompts disabled the routine gives up at the first threshold crossing;
              ' sx_Close is not called on this path.
              Return False
            End If
          End If
        Loop
      Else 'Leggi dalla tabella riga riferimento.
        ' This branch mirrors the append branch step for step; it differs only in the lock call.
        Do While TryLockFileForRead(AppState.ReportExtraColumnBJ, FirstPassCursor, StringTable.GetString2(1265444), "", 0)
          Retry += 1
          If Retry > _maxFailures Then
            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnBJ & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnBJ, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      End If

      ' Reached only after a False return ends the loop; the order tag comes from string-table
      ' entry 30350, which all six routines share.
      sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      ' The Try covers the lock calls, the log, the prompt and the ordering call, so a failure in
      ' sx_SetOrder also lands here and closes the cursor.
      If FirstPassCursor > 0 Then
        sx_Close()
        FirstPassCursor = 0
      End If
      Return False
    End Try

    ' Reached only when neither the silent threshold exit nor the catch block returned first.
    Return True

  End Function

  ''' <summary>
  ''' Same structure as the primary routine, but bound to AppState.SecondaryScanSource,
  ''' SecondPassCursor and string-table entry 1265454, so it does not disturb the primary cursor.
  ''' </summary>
  Public Function RunSecondaryScanWithRetry(Optional ByVal GetFrom As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
    ' ****************************************************************************************************
    ' Funzione esegue la Select per il documento corrente.
    ' Ritorna True in caso di successo.
    ' ****************************************************************************************************

    Try
      SecondPassCursor = 0
      Dim Retry = 0
      If GetFrom = StringTable.GetString2(70) Then 'Leggi dalla tabella ConHead plugin_Doc
        ' The loop keeps calling while the result is True; a False result on the first call skips
        ' the retry counting entirely.
        Do While TryLockFileForAppend(AppState.SecondaryScanSource, SecondPassCursor, StringTable.GetString2(1265454), "", 0)
          Retry += 1
          If Retry > _maxFailures Then
            ' Like the primary routine, this routine writes a log line on every threshold
            ' crossing, before any prompt is shown.
            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.SecondaryScanSource & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.SecondaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      Else 'Leggi dalla tabella riga riferimento.
        ' Read-style lock for every GetFrom value other than string-table entry 70.
        Do While TryLockFileForRead(AppState.SecondaryScanSource, SecondPassCursor, StringTable.GetString2(1265454), "", 0)
          Retry += 1
          If Retry > _maxFailures Then
            AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.SecondaryScanSource & StringTable.GetString2(1264562) & _maxFailures.ToString & Environment.NewLine, True, "")
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.SecondaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      End If

      ' The ordering is applied after the secondary source has been opened, using the same tag
      ' string as the primary routine.
      sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      ' Only a positive SecondPassCursor is closed and reset; a zero value means nothing was
      ' recorded before the exception.
      If SecondPassCursor > 0 Then
        sx_Close()
        SecondPassCursor = 0
      End If
      Return False
    End Try

    Return True

  End Function

  ''' <summary>
  ''' Same retry and prompt flow as the first two routines, with one difference. No log line is
  ''' written before the prompt.
  ''' </summary>
  Public Function RunTertiaryScanWithRetry(Optional ByVal GetFrom As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
    ' ****************************************************************************************************
    ' Funzione esegue la Select per il documento corrente.
    ' Ritorna True in caso di successo.
    ' ****************************************************************************************************

    Try
      ' Setting112 acts as this pass's cursor: it is reset here, passed to the lock call, and
      ' tested and cleared in the catch block.
      Setting112 = 0
      Dim Retry = 0
      If GetFrom = StringTable.GetString2(70) Then 'Leggi dalla tabella ConHead plugin_Doc
        Do While TryLockFileForAppend(AppState.TertiaryScanSource, Setting112, StringTable.GetString2(1265464), "", 0)
          Retry += 1
          ' When the threshold is crossed, only the counter reset and the prompt follow.
          If Retry > _maxFailures Then
            Retry = 0
            If ShowError Then
              ' The prompt text joins string-table entry 1264684 with the tertiary source name;
              ' the caption comes from entry 1720, as in every routine.
              If MsgBox(StringTable.GetString2(1264684) & AppState.TertiaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              ' With ShowError off, this routine, like the others, returns False as soon as Retry
              ' first exceeds _maxFailures.
              Return False
            End If
          End If
        Loop
      Else 'Leggi dalla tabella riga riferimento.
        Do While TryLockFileForRead(AppState.TertiaryScanSource, Setting112, StringTable.GetString2(1265464), "", 0)
          Retry += 1
          If Retry > _maxFailures Then
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.TertiaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      End If

      ' Applied only after the tertiary source lock loop has ended.
      sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      ' Setting112 is closed here only when it is positive, matching the test on the other cursor
      ' fields.
      If Setting112 > 0 Then
        sx_Close()
        Setting112 = 0
      End If
      Return False
    End Try

    Return True

  End Function

  ''' <summary>
  ''' Same flow and the same difference as RunTertiaryScanWithRetry, using
  ''' AppState.QuaternaryScanSource and FourthPassCursor.
  ''' </summary>
  Public Function RunQuaternaryScanWithRetry(Optional ByVal GetFrom As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
    ' ****************************************************************************************************
    ' Funzione esegue la Select per il documento corrente.
    ' Ritorna True in caso di successo.
    ' ****************************************************************************************************

    Try
      ' FourthPassCursor is cleared first so a stale value from an earlier call cannot trigger
      ' sx_Close in the catch block.
      FourthPassCursor = 0
      Dim Retry = 0
      If GetFrom = StringTable.GetString2(70) Then 'Leggi dalla tabella ConHead plugin_Doc
        Do While TryLockFileForAppend(AppState.QuaternaryScanSource, FourthPassCursor, StringTable.GetString2(1265476), "", 0)
          Retry += 1
          ' Worked example: with _maxFailures at 0, the very first True return already exceeds it,
          ' so a prompt or silent exit follows each failed attempt.
          If Retry > _maxFailures Then
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.QuaternaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      Else 'Leggi dalla tabella riga riferimento.
        Do While TryLockFileForRead(AppState.QuaternaryScanSource, FourthPassCursor, StringTable.GetString2(1265476), "", 0)
          Retry += 1
          If Retry > _maxFailures Then
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.QuaternaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              ' The read branch returns False at the same point as the append branch when prompts
              ' are disabled.
              Return False
            End If
          End If
        Loop
      End If

      sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      ' The cursor is cleared after closing, so a later call starts from the same zero state.
      If FourthPassCursor > 0 Then
        sx_Close()
        FourthPassCursor = 0
      End If
      Return False
    End Try

    Return True

  End Function

  ''' <summary>
  ''' Opens AppState.QuinaryScanSource with FifthPassCursor and string-table entry 1265488,
  ''' following the same retry and prompt flow as the tertiary routine.
  ''' </summary>
  Public Function RunQuinaryScanWithRetry(Optional ByVal GetFrom As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
    ' ****************************************************************************************************
    ' Funzione esegue la Select per il documento corrente.
    ' Ritorna True in caso di successo.
    ' ****************************************************************************************************

    Try
      ' Reset before looping, so the catch block sees zero unless a positive value was recorded
      ' after this point.
      FifthPassCursor = 0
      Dim Retry = 0
      If GetFrom = StringTable.GetString2(70) Then 'Leggi dalla tabella ConHead plugin_Doc
        Do While TryLockFileForAppend(AppState.QuinaryScanSource, FifthPassCursor, StringTable.GetString2(1265488), "", 0)
          Retry += 1
          ' Retry counts consecutive True results from the lock call and is set back to zero at
          ' every threshold crossing.
          If Retry > _maxFailures Then
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.QuinaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              ' Returns False without showing a prompt and without applying the ordering step.
              Return False
            End If
          End If
        Loop
      Else 'Leggi dalla tabella riga riferimento.
        Do While TryLockFileForRead(AppState.QuinaryScanSource, FifthPassCursor, StringTable.GetString2(1265488), "", 0)
          Retry += 1
          If Retry > _maxFailures Then
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.QuinaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      End If

      ' The ordering tag lookup is the same here as in every routine; only the source being opened
      ' differs.
      sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      ' A positive FifthPassCursor is closed and zeroed before False is returned.
      If FifthPassCursor > 0 Then
        sx_Close()
        FifthPassCursor = 0
      End If
      Return False
    End Try

    Return True

  End Function

  ''' <summary>
  ''' Opens AppState.SenaryScanSource with string-table entry 1265500; Setting110 serves as its
  ''' cursor field.
  ''' </summary>
  Public Function RunSenaryScanWithRetry(Optional ByVal GetFrom As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
    ' ****************************************************************************************************
    ' Funzione esegue la Select per il documento corrente.
    ' Ritorna True in caso di successo.
    ' ****************************************************************************************************

    Try
      ' Setting110 is zeroed here and is the only value the catch block checks before calling
      ' sx_Close.
      Setting110 = 0
      Dim Retry = 0
      If GetFrom = StringTable.GetString2(70) Then 'Leggi dalla tabella ConHead plugin_Doc
        Do While TryLockFileForAppend(AppState.SenaryScanSource, Setting110, StringTable.GetString2(1265500), "", 0)
          Retry += 1
          ' A Retry click at the prompt starts a fresh count, because the counter is reset before
          ' the prompt is shown.
          If Retry > _maxFailures Then
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.SenaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              ' The silent exit leaves Setting110 as it is and returns False straight away.
              Return False
            End If
          End If
        Loop
      Else 'Leggi dalla tabella riga riferimento.
        Do While TryLockFileForRead(AppState.SenaryScanSource, Setting110, StringTable.GetString2(1265500), "", 0)
          Retry += 1
          If Retry > _maxFailures Then
            Retry = 0
            If ShowError Then
              If MsgBox(StringTable.GetString2(1264684) & AppState.SenaryScanSource, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
              End If
            Else
              Return False
            End If
          End If
        Loop
      End If

      ' Runs once the lock loop has ended on a False result from either lock call.
      sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

    Catch ex As Exception
      ' Closes and clears only a positive Setting110; any other value is left untouched before
      ' False is returned.
      If Setting110 > 0 Then
        sx_Close()
        Setting110 = 0
      End If
      Return False
    End Try

    ' True means the lock loop ended and sx_SetOrder completed without raising.
    Return True

  End Function

End Module
End Namespace
