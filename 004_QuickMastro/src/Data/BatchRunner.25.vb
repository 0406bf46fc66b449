' Opens two database tables under a lock with retries and user prompts, checks IBAN codes with the
' mod-97 checksum, and offers an awaitable delay. OpenFirstFileNameTable and
' OpenSecondFileNameTable follow one pattern. Each resets its module-level area number and loops
' on a lock helper until the helper reports success. After each run of failures beyond
' _maxFailures it logs and may ask the user, and once the table is open it sets the active order
' by tag. CheckIban does not touch the tables and only reports its result, optionally through
' message boxes.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Threading
Imports Resources2
Imports SessionState
Imports AmountTools

Namespace Data
Partial Module BatchRunner
    ''' <summary>
    ''' Zero means no table is open here; the Catch block treats any positive value as an open area
    ''' that must be closed.
    ''' </summary>
    Public FirstFileNameArea As Short
    ''' <summary>
    ''' Returns True once the table is open and ordered. Returns False when the lock keeps failing
    ''' and chiediEuro is False, or on any exception. indice "1" opens for append; any other value,
    ''' including the default empty string, opens for read.
    ''' </summary>
    Public Function OpenFirstFileNameTable(Optional ByVal indice As String = "", Optional ByVal chiediEuro As Boolean = True) As Boolean
        '-----------------------------------------------
        'SBLOCCO E APERTURA FILES DB
        '-----------------------------------------------
        Dim conta As Integer
        Try
            FirstFileNameArea = 0
            conta = 0
            If indice = "1" Then
                ' The loop repeats while the helper returns True, so True means the attempt
                ' failed, and conta counts consecutive failures.
                Do While TryLockFileForAppend(AppState.FirstFileName, FirstFileNameArea, StringTable.GetString2(1266966), "", 0)
                    conta += 1
                    If conta > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.FirstFileName & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        ' Resetting conta makes the log line and prompt repeat after each further
                        ' run of failures. With _maxFailures = 3 they appear at the 4th, 8th and
                        ' 12th failure.
                        conta = 0
                        If chiediEuro Then
                            ' Only Cancel ends the program, after closing all areas; any other
                            ' answer falls through and the lock is tried again.
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.FirstFileName, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.FirstFileName, FirstFileNameArea, StringTable.GetString2(1266966), "", 0)
                    conta += 1
                    If conta > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.FirstFileName & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        conta = 0
                        If chiediEuro Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.FirstFileName, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            End If
            ' Runs only after the loop has succeeded; the tag chosen here sets the index order the
            ' table is read in.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Catch ex As Exception
            ' A positive area means the table was opened before the failure. The field is reset so
            ' callers do not keep using a stale area number.
            If FirstFileNameArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                FirstFileNameArea = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same as OpenFirstFileNameTable, for the second file and SecondFileNameArea.
    ''' </summary>
    Public Function OpenSecondFileNameTable(Optional ByVal indice As String = "", Optional ByVal chiediEuro As Boolean = True) As Boolean
        '-----------------------------------------------
        'SBLOCCO E APERTURA FILES DB
        '-----------------------------------------------
        Dim conta As Integer
        Try
            SecondFileNameArea = 0
            conta = 0
            If indice = "1" Then
                Do While TryLockFileForAppend(AppState.SecondFileName, SecondFileNameArea, StringTable.GetString2(1266978), "", 0)
                    conta += 1
                    If conta > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.SecondFileName & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        conta = 0
                        If chiediEuro Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.SecondFileName, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            Return False
                        End If
                    End If
                Loop
            Else
                Do While TryLockFileForRead(AppState.SecondFileName, SecondFileNameArea, StringTable.GetString2(1266978), "", 0)
                    conta += 1
                    If conta > _maxFailures Then
                        AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.SecondFileName & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
                        conta = 0
                        If chiediEuro Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.SecondFileName, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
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
            If SecondFileNameArea > 0 Then
                Apollo.ApolloAPI.sx_Close()
                SecondFileNameArea = 0
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the code passes the prefix lookup, the length check and the mod-97
    ''' test. With messaggiEuro True, each failure also shows one message box.
    ''' </summary>
    Public Function CheckIban(ByVal codice As String, Optional ByVal messaggiEuro As Boolean = False) As Boolean
        '------------------------------------------------------------------
        'CONTROLLO CODICE IBAN
        '------------------------------------------------------------------
        Dim Risultato As Boolean = False, Pos As Integer, N As Long, Valore As Long, T As String, R As String
        Dim XX() As String, Errore As Boolean
        ' Each entry is read as two prefix characters followed by a length in characters 3 and 4.
        ' The loop keeps the last entry whose prefix matches the start of codice.
        XX = Split("U 2S 3B 4A 1M 2N 3I 4O 1G 2W 3K", vbCrLf)
        R = ""
        Pos = -1
        ' Codes of four characters or fewer skip the lookup, so Pos stays -1 and the result is
        ' False.
        If Len(codice) > 4 Then
            For N = 0 To UBound(XX)
                If Mid(XX(N), 1, 2) = Mid(codice, 1, 2) Then R = Mid(XX(N), 1, 2) : Pos = CInt(Val(Mid(XX(N), 3, 2)))
            Next
        End If
        If Pos = -1 Then
            If messaggiEuro Then QuickMastro.MsgBoxOverrides.MsgBox("Errore nel codice internazionale IBAN prima di", MsgBoxStyle.Critical, "Attenzione")
        Else
            If Len(codice) <> Pos Then
                If messaggiEuro Then QuickMastro.MsgBoxOverrides.MsgBox("Errore lunghezza nel codice IBAN prevista di " & CStr(Pos) & " caratteri", MsgBoxStyle.Critical, "Attenzione")
            Else
                ' Moves the first four characters to the end and upper-cases the result, so
                ' lowercase letters are accepted.
                T = UCase(Mid(codice, 5) & Left(codice, 4))
                Valore = 0
                For N = 1 To Pos
                    Errore = False
                    Select Case Mid(T, N, 1)
                        Case "0" To "9"
                            ' In T the original first two characters sit at Len-3 and Len-2, so a
                            ' digit there is rejected. Positions Len-1 and Len hold the original
                            ' third and fourth characters and may not be letters.
                            If N = Len(T) - 3 Or N = Len(T) - 2 Then
                                Errore = True
                                If messaggiEuro Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1267928), MsgBoxStyle.Critical, "Attenzione")
                            End If
                            Valore = Valore * 10 + CInt(Mid(T, N, 1))
                        Case "A" To "Z"
                            If N = Len(T) - 1 Or N = Len(T) Then
                                Errore = True
                                If messaggiEuro Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1268044), MsgBoxStyle.Critical, "Attenzione")
                            End If
                            ' Letters become two-digit numbers, A = 10 through Z = 35, which is
                            ' why Valore is shifted by 100 instead of 10.
                            Valore = Valore * 100 + (Asc(Mid(T, N, 1)) - 55)
                        Case Else
                            Errore = True
                            If messaggiEuro Then QuickMastro.MsgBoxOverrides.MsgBox("Presenza di caratteri errati nel codice IBAN", MsgBoxStyle.Critical, "Attenzione")
                    End Select
                    If Errore Then
                        ' Errore stays True after the exit, which skips the checksum and leaves
                        ' the result False.
                        Exit For
                    End If
                    ' Reducing at every step keeps Valore below 97, so the next step is at most
                    ' 96*100+35 = 9635. For example, Valore 96 followed by Z gives 9635 Mod 97 =
                    ' 32.
                    Valore = Valore Mod 97
                Next N
                If Not Errore Then
                    Risultato = True
                    ' A valid code leaves remainder 1 once the whole rearranged number has been
                    ' reduced modulo 97.
                    If Valore <> 1 Then
                        Risultato = False
                        If messaggiEuro Then QuickMastro.MsgBoxOverrides.MsgBox("Codice IBAN indicato non valido", MsgBoxStyle.Critical, "Attenzione")
                    End If
                End If
            End If
        End If
        CheckIban = Risultato
    End Function

    ''' <summary>
    ''' Task.Delay returns control to the caller while waiting, and the task completes afterwards. A
    ''' negative ms other than -1 throws, and the general handler shows that message.
    ''' </summary>
    Public Async Function DelayAsync(ByVal ms As Integer) As Task
        ' The TaskCanceledException handler must stay before the general one. It derives from
        ' Exception, so placing it after would make it unreachable. Both handlers show the same
        ' message.
        Try
            Await Task.Delay(ms)
        Catch ex As TaskCanceledException
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        Catch ex As Exception
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try
    End Function

End Module
End Namespace
