' Helper routines that work on the open record tables through the sx_ calls: they install plugin
' files, launch job scripts and documents with the shell, hand out the next progressive number or
' archive code, check line amounts against a limit, and resolve account codes. Most of them select
' or open a table, set an index order and seek a key, read or write fields, then commit or close.
' InstallPlugin, RunJobScript and OpenFileExternally all build file paths from the same AppState
' prefix (ClientCode, ClientRegion, SpacerTwenty) plus a folder name and the file name stored in
' the found record. Both shell launchers share the same ShellExecuteA error-to-message mapping.
Option Explicit On
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.IO
Imports GemBox.Spreadsheet
Imports Apollo.ApolloAPI
Imports Data
Imports SessionState
Imports Resources2

Namespace AmountTools
Partial Module AppHelpers

    ''' <summary>
    ''' Returns False only when the plugin key is not in the table; every other path returns True.
    ''' Because of On Error Resume Next, a failing delete, copy or folder creation is skipped
    ''' silently and the function still reports success.
    ''' </summary>
    Public Function InstallPlugin(importPath As String, pluginName As String) As Boolean

        ' installa il plugin importato e ne registra il file nella tabella
        On Error Resume Next

        ' The table must be selected and its index order set before sx_Seek, because the seek runs
        ' against the current area and order.
        sx_Select(BatchRunner.Setting97)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(190076)))

        ' cerco il plugin nella tabella
        If sx_Seek(pluginName) <> 0 Then
            ' leggo il campo memo con il nome del file del plugin
            Dim xMemo As String = sx_GetString(StringTable.GetString2(113260)).Trim

            If Trim(xMemo) <> "" Then
                ' Turns the stored file name into a full path inside the plugin folder, built the
                ' same way as xpath further down, so the old file can be found again.
                xMemo = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & StringTable.GetString2(1320360)) & StringTable.GetString2(37208) & xMemo

                ' magari è solo una procedura di aggiornamento : cancello il plugin in oggetto
                If Dir(xMemo, FileAttribute.Normal) <> "" AndAlso (Trim(importPath) = "" OrElse Dir(Trim(importPath), FileAttribute.Normal) <> "") Then
                    ' The old plugin file is deleted only when a replacement will follow (the
                    ' import file exists) or when no import path was given at all. A missing
                    ' import file therefore leaves the old plugin in place.
                    File.Delete(xMemo)
                End If
            End If
        Else
            ' non mi ha trovato il plugin nella tabella, segno errore e esco
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1320282), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            ' Exit Function without a Return leaves the Boolean result at its default, False.
            Exit Function
        End If

        Dim xpath As String
        Dim spath As String
        Dim Impor As String
        Dim xNomeFile As String

        Impor = Trim(importPath)
        ' The rest of the function does anything only when an import file exists; otherwise it
        ' just commits and returns True.
        If Impor <> "" AndAlso Dir(Impor, FileAttribute.Normal) <> "" Then
            ' nome del file del plugin
            xNomeFile = Trim(pluginName) & StringTable.GetString2(1308) & IO.Path.GetFileName(importPath)

            ' creo le cartelle se non esistono
            spath = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & StringTable.GetString2(37186))
            ' Both folders are created before the copy, because File.Copy fails when the target
            ' folder does not exist.
            If Dir(spath, FileAttribute.Directory) = "" Then
                Directory.CreateDirectory(spath)
            End If
            spath = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & StringTable.GetString2(1320360))
            If Dir(spath, FileAttribute.Directory) = "" Then
                Directory.CreateDirectory(spath)
            End If

            ' The target name is the plugin key, a separator and the import file's own name, e.g.
            ' key "PLG" with import "C:\x\tool.dll" gives "PLG" + separator + "tool.dll".
            xpath = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & StringTable.GetString2(1320360)) & StringTable.GetString2(37208) & Trim(xNomeFile)
            If Dir(xpath, FileAttribute.Normal) <> "" Then
                File.Delete(xpath)
            End If
            If Dir(Impor, FileAttribute.Normal) <> "" Then
                ' The overwrite flag is True, so the copy still succeeds if the earlier delete did
                ' not remove the target.
                File.Copy(Impor, xpath, True)
            End If

            sx_Select(BatchRunner.Setting97)
            ' The new file name is written back into the record's memo field, so later lookups
            ' (RunJobScript, the next InstallPlugin) resolve the copied file.
            sx_Replace(StringTable.GetString2(113260), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xNomeFile))
            sx_Commit()
        End If

        sx_Select(BatchRunner.Setting97)
        sx_Commit()

        Return True

    End Function

    ''' <summary>
    ''' Returns False when no script path can be built or the file is missing; it returns True once
    ''' the launch has been attempted, even if the shell reports a failure.
    ''' </summary>
    Public Function RunJobScript(jobCode As String) As Boolean

        ' esegue follow-up function
        Dim xFullScript As String = ""

        ' An empty jobCode skips the lookup entirely, leaving xFullScript empty so the
        ' missing-file message below is shown.
        If jobCode <> "" Then
            ' cerco il follow-up nella tabella
            BatchRunner.WaitForTertiaryUse("")

            '*************************************
            sx_SetOrder(sx_TagArea(StringTable.GetString2(190076)))
            '*************************************
            If sx_Seek(jobCode) <> 0 Then

                ' leggo il campo memo con il nome dello script
                Dim xMemo As String = sx_GetString(StringTable.GetString2(113260)).Trim
                ' Uses the same plugin folder as InstallPlugin, so a job whose record was filled
                ' by InstallPlugin finds its copied file here.
                xFullScript = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & StringTable.GetString2(1320360)) & StringTable.GetString2(37208) & xMemo

            End If
            ' The table is closed whether or not the seek found the job.
            sx_Close()

        End If

        ' Checking the empty string first avoids calling Dir with an empty path.
        If xFullScript = "" OrElse Dir(xFullScript, FileAttribute.Normal) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1676) & xFullScript, MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Function
        End If

        Dim xRetTmp As Int32
        Dim psERR As String
        Dim pHwnd As Int32 = GetDesktopWindow()
        '**********************************************************************************
        xRetTmp = ShellExecuteA(pHwnd, StringTable.GetString2(393858), xFullScript, "", StringTable.GetString2(178466), 1)
        '**********************************************************************************
        If Not (xRetTmp > 32) Then
            ' ShellExecute returns a value greater than 32 on success. Each failure code listed
            ' here gets its own message text, and any other code falls back to a generic one.
            Select Case xRetTmp
                Case 2
                    psERR = StringTable.GetString2(1304732)
                Case 3
                    psERR = StringTable.GetString2(1304764)
                Case 5
                    psERR = StringTable.GetString2(1304796)
                Case 8
                    psERR = StringTable.GetString2(1304826)
                Case 32
                    psERR = StringTable.GetString2(1304856)
                Case 26
                    psERR = StringTable.GetString2(1304886)
                Case 27
                    psERR = StringTable.GetString2(1304946)
                Case 28
                    psERR = StringTable.GetString2(1305026)
                Case 29
                    psERR = StringTable.GetString2(1305054)
                Case 30
                    psERR = StringTable.GetString2(1305102)
                Case 31
                    psERR = StringTable.GetString2(1305122)
                Case 11
                    psERR = StringTable.GetString2(1305192)
                Case Else
                    psERR = StringTable.GetString2(1305272)
            End Select
            ' The failing path is appended to the message so the user can see which file could not
            ' be opened.
            QuickMastro.MsgBoxOverrides.MsgBox(psERR & StringTable.GetString2(1866) & xFullScript, MsgBoxStyle.Critical, StringTable.GetString2(2244))
        End If

        Return True

    End Function

    ''' <summary>
    ''' Appends a new record holding the next number, so each call uses up a number even if the
    ''' caller discards it.
    ''' </summary>
    Public Function NextProgressiveNumber() As String

        ' calcola e registra il progressivo successivo
        Dim xNum As String

        BatchRunner.RunOrderTwo(StringTable.GetString2(70), True)
        ' Reads the last record in the current order. An empty table gives Eof and the starting
        ' value comes from the table string instead of a field.
        sx_GoBottom()
        If sx_Eof() <> 0 Then
            xNum = StringTable.GetString2(103462)
        Else
            xNum = Trim(sx_GetString(StringTable.GetString2(94606)))
        End If
        ' Val reads the leading digits only, e.g. a stored "41" gives 41, so the result is 42,
        ' formatted with the pattern string. A blank field gives Val 0, so the result is 1.
        xNum = (Val(xNum) + 1).ToString(StringTable.GetString2(103462))
        sx_AppendBlank()
        sx_Replace(StringTable.GetString2(94606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xNum))
        sx_Commit()
        ' The new value is committed and the table closed before returning, so a following call
        ' sees this record as the last one.
        sx_Close()

        Return xNum

    End Function

    ''' <summary>
    ''' Unlike NextProgressiveNumber it does not write anything; it only computes the code that
    ''' follows the highest existing one for the current archive key.
    ''' </summary>
    Public Function NextCodeNumber() As String

        ' cerca l'ultimo codice dell'archivio e restituisce il successivo
        Dim xCode As String

        sx_Select(BatchRunner.Setting97)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(190076)))

        ' When no record starts with the archive key, the base code is the key followed by a fixed
        ' suffix, so the first code of a new key is that base plus one.
        If sx_Seek(AppState.ArchiveKey) = 0 Then
            xCode = AppState.ArchiveKey & StringTable.GetString2(30486)
        Else
            Dim xLast As String = ""
            ' Walks forward from the first match in index order while the first two characters
            ' equal the archive key. xLast keeps the last matching code, which is the highest one
            ' in that order.
            Do
                xCode = sx_GetString(StringTable.GetString2(257794)).Trim
                If Mid(xCode, 1, 2) <> AppState.ArchiveKey Then
                    Exit Do
                End If
                xLast = xCode
                sx_Skip(1)
                If sx_Eof() <> 0 Then
                    Exit Do
                End If
            Loop
            ' Guards the case where the seek succeeded but the first record read did not match the
            ' key, so the fallback base is used as in the not-found branch.
            If xLast = "" Then xLast = AppState.ArchiveKey & StringTable.GetString2(30486)
            xCode = xLast
        End If

        ' Example: last code "120045" gives Val 120045, so the result is 120046, formatted with
        ' the pattern string. Val stops at the first non-numeric character.
        Return (Val(xCode) + 1).ToString(StringTable.GetString2(356452))

    End Function

    ''' <summary>
    ''' The check runs only when a report heading is set. It shows at most one warning and returns
    ''' nothing, so callers cannot tell whether the limit was exceeded.
    ''' </summary>
    Public Sub CheckLineLimit(codes() As String, amounts() As Decimal, dateText As String, lastIndex As Integer)

        ' controlla che l'importo delle righe non superi il limite consentito
        Dim xFound As Integer
        Dim i As Integer
        Dim xDate As String
        Dim xOutcome As Short

        If Trim(AppState.ReportHeading) <> "" Then
            xDate = dateText
            Dim xValue As Double
            ' The outcome of the date comparison lands in xOutcome, which the rest of the routine
            ' does not read.
            Calculations.DateChecks.IsSecondDateEarlier(xDate, StringTable.GetString2(1320394), xOutcome)
            If xFound = 0 Then
                ' lastIndex is inclusive and must be within the bounds of both arrays.
                For i = 0 To lastIndex
                    ' Pads the code with spaces and keeps its first seven characters, e.g. "AB12"
                    ' becomes "AB12   ", so short codes can equal a heading padded to seven
                    ' characters.
                    If Mid(codes(i) & Space(7), 1, 7) = AppState.ReportHeading Then
                        ' The amount is rounded to two decimals before comparing, e.g. 150.456
                        ' becomes 150.46.
                        xValue = CDbl(Math.Round(amounts(i), 2))
                        If AppState.MaxLineCount < xValue Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1320418) & Str(AppState.MaxLineCount) & StringTable.GetString2(1320542) & AppState.ReportHeading & StringTable.GetString2(270582), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            ' Stops after the first line over the limit, so only one warning is
                            ' shown.
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False only when the resolved file does not exist. A launch failure still returns
    ''' True after its message.
    ''' </summary>
    Public Function OpenFileExternally(filePath As String, Optional docCode As String = "") As Boolean

        ' apre il file con il programma associato
        Dim psERR As String
        Dim xRetTmp As Int32

        ' The record lookup happens only when a document code is given and no explicit path was
        ' passed; an explicit path always wins. The non-short-circuit And evaluates both sides,
        ' which is harmless here.
        If docCode <> "" And Trim(filePath) = "" Then
            BatchRunner.RunOrderTwo("", True)
            If sx_Seek(docCode) <> 0 Then
                Dim xMemo As String = sx_GetString(StringTable.GetString2(113260)).Trim
                ' Uses a different folder from the plugin folder: it adds AppState.ClientNote to
                ' the folder part before the separator.
                filePath = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & StringTable.GetString2(37186) & AppState.ClientNote) & StringTable.GetString2(37208) & xMemo
            End If
            sx_Close()
        End If

        ' A code that is not found leaves filePath blank, and File.Exists returns False for it.
        If Not File.Exists(filePath) Then
            Return False
        Else
            Dim pHwnd As Int32 = GetDesktopWindow()
            '**********************************************************************************
            xRetTmp = ShellExecuteA(pHwnd, StringTable.GetString2(393858), filePath, "", StringTable.GetString2(178466), 1)
            '**********************************************************************************
            If Not (xRetTmp > 32) Then
                ' Same code-to-message mapping as in RunJobScript; any change to it should be made
                ' in both places.
                Select Case xRetTmp
                    Case 2
                        psERR = StringTable.GetString2(1304732)
                    Case 3
                        psERR = StringTable.GetString2(1304764)
                    Case 5
                        psERR = StringTable.GetString2(1304796)
                    Case 8
                        psERR = StringTable.GetString2(1304826)
                    Case 32
                        psERR = StringTable.GetString2(1304856)
                    Case 26
                        psERR = StringTable.GetString2(1304886)
                    Case 27
                        psERR = StringTable.GetString2(1304946)
                    Case 28
                        psERR = StringTable.GetString2(1305026)
                    Case 29
                        psERR = StringTable.GetString2(1305054)
                    Case 30
                        psERR = StringTable.GetString2(1305102)
                    Case 31
                        psERR = StringTable.GetString2(1305122)
                    Case 11
                        psERR = StringTable.GetString2(1305192)
                    Case Else
                        psERR = StringTable.GetString2(1305272)
                End Select
                QuickMastro.MsgBoxOverrides.MsgBox(psERR & StringTable.GetString2(1866) & filePath, MsgBoxStyle.Critical, StringTable.GetString2(2244))
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns an empty string when the account checks out, or the table string when the archive is
    ''' empty or its first record's field is blank or equals a fixed marker. The result is then
    ''' passed through CheckClientFeatures, which gives the final value.
    ''' </summary>
    Public Function ResolveAccountCode(accountCode As String, typeCode As String, codeValue As String, Optional archiveSuffix As String = "") As String
        ' accountCode = codice cliente  typeCode = tipo di conto
        If codeValue = "" Then
            ' An empty codeValue skips every table access but is still passed on to
            ' CheckClientFeatures below.
            ResolveAccountCode = codeValue
        Else
            ResolveAccountCode = ""

            Dim x1 As String
            Dim x2 As String

            Dim xTotRec As Integer

            ' apri l'archivio secondo il tipo di conto
            If archiveSuffix = "" Then
                ' Val turns the type code into a number, so "2" and " 2" both pick suppliers.
                ' Non-numeric input gives 0 and falls into Case Else, the same table as type 1.
                Select Case Val(typeCode)
                    Case 1
                        ' CONTO in DARE della prima nota = Anagrafica CLIENTI
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        ' CONTO in AVERE della prima nota = Anagrafica FORNITORI 
                        BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        ' piano dei conti
                        BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        ' Destinazioni 
                        BatchRunner.OpenReportExtraColumnATTable("", True)
                    Case Else
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                End Select
            Else
                ' With a suffix, the same four types map to archive files whose names are built
                ' from AppState button texts plus the suffix.
                Select Case Val(typeCode)
                    Case 1
                        ' CONTO in DARE della prima nota = Anagrafica CLIENTI
                        x2 = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonIgnoreText & archiveSuffix)
                    Case 2
                        ' CONTO in AVERE della prima nota = Anagrafica FORNITORI 
                        x2 = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonGridText & archiveSuffix)
                    Case 3
                        ' piano dei conti
                        x2 = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonTodayText & archiveSuffix)
                    Case 4
                        ' Destinazioni 
                        x2 = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonWeekText & archiveSuffix)
                    Case Else
                        x2 = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonIgnoreText & archiveSuffix)
                End Select

                ' Retries until the archive opens. Cancel closes all tables and exits the
                ' application; any other answer tries again.
                Do
                    BatchRunner.Setting139 = BatchRunner.TryOpenUniqueFile(x2, "", StringTable.GetString2(1320614))
                    ' controllo se l'archivio è stato aperto altrimenti avviso
                    If BatchRunner.Setting139 <> 0 Then Exit Do
                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & x2, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        sx_CloseAll()
                        ExitApplication(False, "")
                    End If
                Loop
            End If

            ' Only the first record is examined; the method does not search for accountCode or
            ' codeValue in the opened archive.
            xTotRec = sx_RecCount()
            sx_Go(1)
            If xTotRec > 0 Then
                x1 = sx_GetString(StringTable.GetString2(29592)).Trim

                If (x1 = StringTable.GetString2(94598)) Or (x1 = "") Then
                    ResolveAccountCode = StringTable.GetString2(37208)
                End If
            Else
                ResolveAccountCode = StringTable.GetString2(37208)
            End If
            ' The archive is closed on both branches before the features check.
            sx_Close()
        End If

        ' nuovo controllo sull'esistenza delle caratteristiche del CLIENTE
        Return CheckClientFeatures(accountCode, typeCode, ResolveAccountCode, archiveSuffix)

    End Function

End Module
End Namespace
