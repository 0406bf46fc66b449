' Opens the application's xBase data files through the Apollo API, with each open wrapped in a
' loop that asks the user whether to retry and shuts the application down on Cancel.
' LocateAndOpenFile builds a pair of upper-cased paths from AppState fields and a numbered base
' name, checks that both exist, and then opens the first one. The four Open*Table functions share
' one retry pattern: they pass a module-level area field to TryLockFileForAppend or
' TryLockFileForRead and copy the area back after every try. OpenFileWithRetry and
' OpenAltFileWithRetry open the CountryName and StateName files and keep the status in
' MainUseStatus and AltUseStatus. Each path that finishes normally ends with sx_SetOrder on the
' same string-table tag name, so the caller gets the opened area already set to that index order.
Imports System.Data.OleDb
Imports System.Management

Imports Apollo
Imports Newtonsoft.Json

Imports AmountTools
Imports Resources2
Imports SessionState

Namespace Data
Partial Module BatchRunner

    ''' <summary>
    ''' Status from the last sx_Use call in OpenFileWithRetry; when that function returns normally
    ''' it is nonzero, and the same value is the function's result.
    ''' </summary>
    Public MainUseStatus As Integer


    ''' <summary>
    ''' cicloOpen comes back as 0 when both files exist and the open succeeds, as 3 when a file is
    ''' missing and the user answers OK, and as 99 when a file is missing and the user cancels.
    ''' </summary>
    Public Sub LocateAndOpenFile(ByRef cicloOpen As Integer, Optional NomeFile As String = "")


        Dim NomeINDFile As String
        Dim NomeDOCFile As String

        ' Reset first so that a caller reusing the same variable sees 0 unless one of the
        ' missing-file branches below replaces it.
        cicloOpen = 0
        Dim _isError As Integer

        ' An empty name means the number one below the current ClientNote: a ClientNote of 12
        ' gives Str(11), which is " 11" with the leading sign space that Str adds to positive
        ' numbers.
        If NomeFile = "" Then
            NomeFile = Str(Val(AppState.ClientNote) - 1)
        End If

        ' Val drops that leading space and any non-numeric tail, so " 11" becomes 11 before the
        ' string-table pattern formats it; a NomeFile with no leading digits gives 0 here.
        Dim NomeBase As String = Val(NomeFile).ToString(StringTable.GetString2(498))

        ' Both names share the same prefix of client code, region, SpacerTwenty, ButtonSelectText
        ' and base number and differ only in the string-table suffix, so they always name a
        ' matched pair; UCase upper-cases the whole path before Dir checks it.
        NomeINDFile = UCase(AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonSelectText & NomeBase & StringTable.GetString2(90252))
        NomeDOCFile = UCase(AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonSelectText & NomeBase & StringTable.GetString2(177568))

        ' Dir returns an empty string when nothing matches, so this branch runs when the
        ' NomeINDFile path does not exist and returns before any open is tried.
        If Dir(NomeINDFile) = "" Then
            _isError = QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & NomeINDFile & StringTable.GetString2(1266320) & NomeBase, vbCritical Or vbOKCancel, StringTable.GetString2(1720))

            ' OK maps to 3 and Cancel to 99; either way nothing is opened and the method returns
            ' at once.
            If _isError = vbOK Then
                cicloOpen = 3
            Else
                cicloOpen = 99
            End If

            Return
        End If

        ' The second file is checked only after the first one is found, so when both are missing
        ' the message names only NomeINDFile.
        If Dir(NomeDOCFile) = "" Then
            _isError = QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1266424) & NomeDOCFile & StringTable.GetString2(1266474) & NomeBase, vbCritical Or vbOKCancel, StringTable.GetString2(1720))
            If _isError = vbOK Then
                cicloOpen = 3
            Else
                cicloOpen = 99
            End If

            Return
        End If

        ' The loop has no attempt limit of its own; it repeats after every Retry until sx_Use
        ' returns a nonzero status.
        Do
            '******************************************************************************************************************************
            LastUseResult = Apollo.ApolloAPI.sx_Use(NomeINDFile, StringTable.GetString2(1266660), 2, 3)
            ' LastUseResult is module state, so after this method it still holds the nonzero
            ' status of the open that succeeded.
            If LastUseResult <> 0 Then Exit Do

            ' Retry starts another sx_Use attempt; Cancel first closes every open area with
            ' sx_CloseAll and then calls ExitApplication.
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & NomeINDFile, vbQuestion + vbCritical + vbRetryCancel, StringTable.GetString2(1720)) = vbCancel Then
                Call Apollo.ApolloAPI.sx_CloseAll()
                Call AppHelpers.ExitApplication(False, "")
            End If
        Loop

        ' Runs only after a successful open and selects the index order that sx_TagArea finds for
        ' the string-table tag name.
        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

    End Sub

    ''' <summary>
    ''' Opens the file named by AppState.ReportSummaryText under its own alias and records the work
    ''' area in PrimaryCursor3. When Msg equals string-table entry 70 the open goes through
    ''' TryLockFileForAppend, otherwise through TryLockFileForRead; the two branches are otherwise
    ''' the same. It returns True once the open loop ends and the order is set, and False when
    ''' retries run out with _flagMessage off or when a runtime error reaches the handler.
    ''' </summary>
    Public Function OpenReportSummaryTextTable(Optional Msg As String = "", Optional _flagMessage As Boolean = True) As Boolean

        ' A runtime error anywhere in the body jumps to PrimaryDB_Err, which uses PrimaryCursor3
        ' to decide whether to close an area.
        On Error GoTo PrimaryDB_Err

        ' Cleared before the first try so that the handler can read a value above 0 as "an area
        ' was recorded during this call".
        PrimaryCursor3 = 0

        Dim tentativi As Integer = 0
        Dim areaDB As Integer
        Dim esito As Boolean

        If Msg = StringTable.GetString2(70) Then
            Do
                Dim _apriFileNomeDB As String = AppState.ReportSummaryText
                areaDB = PrimaryCursor3
                Dim aliasDB As String = StringTable.GetString2(1266672)
                Const label As String = ""
                Const CNomeAggancioProg As Integer = 0
                esito = TryLockFileForAppend(_apriFileNomeDB, areaDB, aliasDB, label, CNomeAggancioProg)
                ' The area value goes into the helper and is copied back into the shared field
                ' right after each try, so PrimaryCursor3 always follows what the helper left in
                ' areaDB, even if a later step fails.
                PrimaryCursor3 = areaDB
                ' A True result from the helper leads to another attempt; only False ends the loop
                ' and counts as success.
                If esito Then
                    tentativi += 1
                    ' Attempts are counted over the whole call and never reset, so with
                    ' _maxFailures at 3 the fourth True result is the first to reach this branch,
                    ' and every True result after it does too.
                    If tentativi > _maxFailures Then
                        If _flagMessage Then
                            ' Any answer other than Cancel falls through and the loop tries again,
                            ' and the prompt appears again on each further failure; Cancel closes
                            ' all areas and exits the application.
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportSummaryText, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            ' With messages turned off the caller gets False instead of a prompt,
                            ' and PrimaryCursor3 keeps whatever area the last attempt wrote into
                            ' it.
                            OpenReportSummaryTextTable = False
                            Exit Function
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
        Else
            ' Same loop as the branch above, but the open goes through TryLockFileForRead.
            Do
                Dim _apriFileNomeDB As String = AppState.ReportSummaryText
                areaDB = PrimaryCursor3
                Dim aliasDB As String = StringTable.GetString2(1266672)
                Const label As String = ""
                Const CNomeAggancioProg As Integer = 0
                esito = TryLockFileForRead(_apriFileNomeDB, areaDB, aliasDB, label, CNomeAggancioProg)
                PrimaryCursor3 = areaDB
                If esito Then
                    tentativi += 1
                    If tentativi > _maxFailures Then
                        If _flagMessage Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportSummaryText, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            OpenReportSummaryTextTable = False
                            Exit Function
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If

        ' Reached only after the helper returned False, so the tag order is set right after the
        ' open.
        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        OpenReportSummaryTextTable = True
        Exit Function

' When an area was recorded it is closed with sx_Close and the field is cleared so the next call
' starts from 0; when none was recorded nothing is closed and the function just returns False.
PrimaryDB_Err:
        If PrimaryCursor3 > 0 Then
            Call Apollo.ApolloAPI.sx_Close()
            PrimaryCursor3 = 0
        End If

        OpenReportSummaryTextTable = False
        Exit Function

    End Function

    ''' <summary>
    ''' Same steps as OpenReportSummaryTextTable for the file named by AppState.ReportRowHeader, with the
    ''' area kept in SecondaryCursor6.
    ''' </summary>
    Function OpenReportRowHeaderTable(Optional Msg As String = "", Optional _flagMessage As Boolean = True) As Boolean

        On Error GoTo SecondaryDB_Err

        ' Cleared for the same reason as PrimaryCursor3 above, so SecondaryDB_Err closes an area
        ' only if this call recorded one.
        SecondaryCursor6 = 0

        Dim tentativi As Integer = 0
        Dim areaDB As Integer
        Dim esito As Boolean
        Dim _apriFileNomeDB As String = ""


        If Msg = StringTable.GetString2(70) Then
            Do

                _apriFileNomeDB = AppState.ReportRowHeader
                areaDB = SecondaryCursor6
                ' The alias comes from its own string-table entry, so each of the four tables
                ' opens under a different name.
                Dim aliasDB As String = StringTable.GetString2(1266686)
                Const label As String = ""
                Const CNomeAggancioProg As Integer = 0

                esito = TryLockFileForAppend(_apriFileNomeDB, areaDB, aliasDB, label, CNomeAggancioProg)
                SecondaryCursor6 = areaDB

                If esito Then

                    tentativi += 1

                    If tentativi > _maxFailures Then
                        If _flagMessage Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportRowHeader, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            OpenReportRowHeaderTable = False
                            Exit Function
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
        Else
            Do

                _apriFileNomeDB = AppState.ReportRowHeader
                areaDB = SecondaryCursor6
                Dim aliasDB As String = StringTable.GetString2(1266686)
                Const label As String = ""
                Const CNomeAggancioProg As Integer = 0

                esito = TryLockFileForRead(_apriFileNomeDB, areaDB, aliasDB, label, CNomeAggancioProg)
                SecondaryCursor6 = areaDB

                If esito Then

                    tentativi += 1

                    If tentativi > _maxFailures Then
                        If _flagMessage Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportRowHeader, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            OpenReportRowHeaderTable = False
                            Exit Function
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If

        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        OpenReportRowHeaderTable = True
        Exit Function

SecondaryDB_Err:
        ' The handler checks and clears SecondaryCursor6 only, leaving the other tables' areas
        ' alone.
        If SecondaryCursor6 > 0 Then
            Call Apollo.ApolloAPI.sx_Close()
            SecondaryCursor6 = 0
        End If

        OpenReportRowHeaderTable = False
        Exit Function

    End Function

    ''' <summary>
    ''' Same steps as OpenReportSummaryTextTable for the file named by AppState.ReportLabelText, with the
    ''' area kept in Setting142.
    ''' </summary>
    Function OpenReportLabelTextTable(Optional Msg As String = "", Optional _flagMessage As Boolean = True) As Boolean

        On Error GoTo TertiaryDB_Err

        ' Setting142 is reset here and written after each try, and TertiaryDB_Err uses it the same
        ' way PrimaryCursor3 is used above.
        Setting142 = 0

        Dim tentativi As Integer = 0
        Dim areaDB As Integer
        Dim esito As Boolean
        Dim _apriFileNomeDB As String = ""

        If Msg = StringTable.GetString2(70) Then
            Do
                _apriFileNomeDB = AppState.ReportLabelText
                areaDB = Setting142
                Dim aliasDB As String = StringTable.GetString2(1266700)
                Const label As String = ""
                Const CNomeAggancioProg As Integer = 0
                esito = TryLockFileForAppend(_apriFileNomeDB, areaDB, aliasDB, label, CNomeAggancioProg)
                Setting142 = areaDB
                If esito Then
                    tentativi += 1
                    If tentativi > _maxFailures Then
                        If _flagMessage Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportLabelText, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            OpenReportLabelTextTable = False
                            Exit Function
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
        Else
            Do
                _apriFileNomeDB = AppState.ReportLabelText
                areaDB = Setting142
                Dim aliasDB As String = StringTable.GetString2(1266700)
                Const label As String = ""
                Const CNomeAggancioProg As Integer = 0
                esito = TryLockFileForRead(_apriFileNomeDB, areaDB, aliasDB, label, CNomeAggancioProg)
                Setting142 = areaDB
                If esito Then
                    tentativi += 1
                    If tentativi > _maxFailures Then
                        If _flagMessage Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportLabelText, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            OpenReportLabelTextTable = False
                            Exit Function
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If

        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        OpenReportLabelTextTable = True
        Exit Function

TertiaryDB_Err:
        If Setting142 > 0 Then
            Call Apollo.ApolloAPI.sx_Close()
            Setting142 = 0
        End If

        OpenReportLabelTextTable = False
        Exit Function

    End Function

    ''' <summary>
    ''' Same steps as OpenReportSummaryTextTable for the file named by AppState.ReportSubtotalText, with
    ''' the area kept in QuaternaryCursor2.
    ''' </summary>
    Function OpenReportSubtotalTextTable(Optional Msg As String = "", Optional _flagMessage As Boolean = True) As Boolean

        On Error GoTo QuaternaryDB_Err

        ' Reset so that QuaternaryDB_Err closes an area only when this call recorded one.
        QuaternaryCursor2 = 0

        Dim tentativi As Integer = 0
        Dim areaDB As Integer
        Dim esito As Boolean
        Dim _apriFileNomeDB As String = ""

        If Msg = StringTable.GetString2(70) Then
            Do
                _apriFileNomeDB = AppState.ReportSubtotalText
                areaDB = QuaternaryCursor2
                Dim aliasDB As String = StringTable.GetString2(1266714)
                Const label As String = ""
                Const CNomeAggancioProg As Integer = 0
                esito = TryLockFileForAppend(_apriFileNomeDB, areaDB, aliasDB, label, CNomeAggancioProg)
                QuaternaryCursor2 = areaDB
                If esito Then
                    tentativi += 1
                    If tentativi > _maxFailures Then
                        If _flagMessage Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportSubtotalText, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            OpenReportSubtotalTextTable = False
                            Exit Function
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
        Else
            Do
                _apriFileNomeDB = AppState.ReportSubtotalText
                areaDB = QuaternaryCursor2
                Dim aliasDB As String = StringTable.GetString2(1266714)
                Const label As String = ""
                Const CNomeAggancioProg As Integer = 0
                esito = TryLockFileForRead(_apriFileNomeDB, areaDB, aliasDB, label, CNomeAggancioProg)
                QuaternaryCursor2 = areaDB
                If esito Then
                    tentativi += 1
                    If tentativi > _maxFailures Then
                        If _flagMessage Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportSubtotalText, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                Call Apollo.ApolloAPI.sx_CloseAll()
                                Call AppHelpers.ExitApplication(False, "")
                            End If
                        Else
                            OpenReportSubtotalTextTable = False
                            Exit Function
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If

        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        OpenReportSubtotalTextTable = True
        Exit Function

QuaternaryDB_Err:
        If QuaternaryCursor2 > 0 Then
            Call Apollo.ApolloAPI.sx_Close()
            QuaternaryCursor2 = 0
        End If

        OpenReportSubtotalTextTable = False
        Exit Function

    End Function

    ''' <summary>
    ''' Opens the file named by AppState.CountryName and returns MainUseStatus, which is nonzero
    ''' whenever the loop ends normally. With Msg equal to string-table entry 70 it checks the file
    ''' with IsFileLocked and passes 2 as the third sx_Use argument; otherwise it uses
    ''' WaitForFileAccessible and passes 1. Unlike the table openers there is no attempt count and
    ''' no quiet mode: every failed open prompts the user.
    ''' </summary>
    Public Function OpenFileWithRetry(Optional Msg As String = "") As Integer

        Do
            Dim fileDisponibile As Boolean
            Dim nomeFileDB As String = AppState.CountryName
            Dim aliasDB As String

            ' The check runs inside the loop, so every retry repeats both the check and the open.
            If Msg = StringTable.GetString2(70) Then
                fileDisponibile = IsFileLocked(nomeFileDB, False)
            Else
                fileDisponibile = WaitForFileAccessible(nomeFileDB)
            End If

            aliasDB = StringTable.GetString2(1266728)

            ' Same test as above; only the third sx_Use argument differs between the two modes,
            ' and the last argument is 3 in both.
            If Msg = StringTable.GetString2(70) Then
                MainUseStatus = Apollo.ApolloAPI.sx_Use(AppState.CountryName, aliasDB, 2, 3)
            Else
                MainUseStatus = Apollo.ApolloAPI.sx_Use(AppState.CountryName, aliasDB, 1, 3)
            End If

            ' Only a zero status from sx_Use leads on to the prompt below.
            If MainUseStatus <> 0 Then Exit Do

            ' Any answer but Cancel goes round the loop again; Cancel closes every area and exits
            ' the application.
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.CountryName, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                Call Apollo.ApolloAPI.sx_CloseAll()
                Call AppHelpers.ExitApplication(False, "")
            End If
        Loop

        ' Sets the index order for the tag name on the file just opened, as the other open
        ' routines do.
        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        ' The same value also stays in MainUseStatus after the call returns.
        Return MainUseStatus
    End Function

    ''' <summary>
    ''' Same steps as OpenFileWithRetry for the file named by AppState.StateName, opened under its
    ''' own alias, with the status kept in the shared AltUseStatus field.
    ''' </summary>
    Public Function OpenAltFileWithRetry(Optional Msg As String = "") As Integer

        Do
            Dim fileDisponibile As Boolean
            Dim nomeFileDB As String = AppState.StateName
            Dim aliasDB As String

            If Msg = StringTable.GetString2(70) Then
                fileDisponibile = IsFileLocked(nomeFileDB, False)
            Else
                fileDisponibile = WaitForFileAccessible(nomeFileDB)
            End If

            aliasDB = StringTable.GetString2(1266744)

            If Msg = StringTable.GetString2(70) Then
                AltUseStatus = Apollo.ApolloAPI.sx_Use(AppState.StateName, aliasDB, 2, 3)
            Else
                AltUseStatus = Apollo.ApolloAPI.sx_Use(AppState.StateName, aliasDB, 1, 3)
            End If

            ' A nonzero AltUseStatus ends the loop; zero leads to the Retry prompt.
            If AltUseStatus <> 0 Then Exit Do

            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.StateName, vbQuestion + vbYesNo + vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                Call Apollo.ApolloAPI.sx_CloseAll()
                Call AppHelpers.ExitApplication(False, "")
            End If
        Loop

        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        ' The returned value matches what stays in AltUseStatus after the call.
        Return AltUseStatus
    End Function

End Module
End Namespace
