' Builds a working "0001" data set from an existing year's files, and switches the session between
' that set and the regular one. PromptAndRunPeriod drives the main path: it asks for a period,
' checks that the source company file exists, then calls ConfirmAndCopyFiles and, only if that
' returns True, ImportDailyRecords, and finally starts the licence process. ConfirmAndCopyFiles
' copies files into the "0001" folders under a new name. ImportDailyRecords empties each "0001"
' DITTE.DTA and refills it from two years' tables. SwitchDataSet works apart from that path and
' keeps the session values it replaces in the module fields below.
Imports Apollo
Imports QuickMastro

Namespace FileMigration
Module FileMigrator
    ''' <summary>
    ''' These hold the session values that SwitchDataSet replaces in "SELDATA" mode and puts back in
    ''' "RIPRISTINO" mode. They stay Nothing until "SELDATA" has run once.
    ''' </summary>
    Dim savedCurrencyCode As Object
    Dim savedClientNote As Object
    Dim savedCurrencySymbol As Object
    Dim savedDateTimeText As String

    ''' <summary>
    ''' Returns True only when the user confirms and both copy loops finish. Cancel falls through to
    ''' Exit Function, which returns False. Any runtime error jumps to L0, which also returns False.
    ''' </summary>
    Public Function ConfirmAndCopyFiles(yearCode As String) As Boolean
        Dim progress As New ProgressDialogs.ProgressForm
        Dim newYear As String

        On Error GoTo L0
        newYear = "0001"
        ' The dialog defaults to Cancel (DefaultButton2), so the user must pick OK on purpose
        ' before any file is copied.
        If MsgBoxOverrides.MsgBox("PREMENDO [OK] IL PROGRAMA AZZERERA' IL TUTTI I TUOI ANNI. VUOI CONTINUARE ESEGUENDO UN NUOVO BACKUP ?", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
            ' Closes every open Apollo table before the files are copied.
            Call ApolloAPI.sx_CloseAll()

            progress.labeltop.Text = "* ATTENDERE, CREO' UN NUOVO ANNO *"
            progress.Text = "Inizializzazione annuale del Database  " & SessionState.AppState.PaddedSpacer & " - "
            progress.ProgressBar.Value = 10
            ' Shows the bar position as a percentage. With Maximum at 100, the value 10 gives
            ' Str(10) & " %", which is " 10 %" with the leading space that Str adds.
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & " %"
            progress.Show()
            progress.Refresh()
            ' The source folder takes only characters 3–4 of yearCode: a yearCode of "2024" gives
            ' DATABASE24\. The target folders use the full newYear text, giving DATABASE0001\.
            Dim fle As String = UCase(SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "DATABASE" & Mid(yearCode, 3, 2) & "\")
            Dim rsu As String = UCase(SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "DATABASE" & newYear & "\")
            Dim FilNam2 As String
            Dim NomeFle As String = UCase(SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "ARCHIVI_COMUNI\" & Mid(yearCode, 3, 2) & "\")
            Dim NomeFle1 As String
            Dim NewIn1 As Integer
            Dim fa As Integer
            ' Dir$ with a path starts listing the normal files in that folder. Each later Dir$()
            ' with no argument returns the next name, and an empty string ends the loop.
            FilNam2 = Dir$(fle, vbNormal)
            Do While FilNam2 <> ""
                If FilNam2 <> "." And FilNam2 <> ".." Then
                    FilNam2 = Trim$(FilNam2)
                    NomeFle = SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "DATABASE" & Mid(yearCode, 3, 2) & "\" & FilNam2
                    NewIn1 = Len(FilNam2)
                    fa = InStr(1, FilNam2, "_", CompareMethod.Text)
                    If fa > 0 Then
                        ' Replaces the two characters just before the first underscore with
                        ' newYear. For example, MOV24_A.DTA has fa = 6, so Mid(1, 3) gives "MOV",
                        ' and the new name is MOV0001_A.DTA. Files with no underscore are not
                        ' copied. The copy overwrites any existing target, and a missing target
                        ' folder raises an error that jumps to L0.
                        NomeFle1 = SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "DATABASE" & newYear & "\" & Mid(FilNam2, 1, fa - 3) & newYear & Mid(FilNam2, fa, NewIn1)
                        System.IO.File.Copy(NomeFle, NomeFle1, True)
                    End If
                End If
                FilNam2 = Dir$()
            Loop
            ' The second pass repeats the same rename-and-copy rule for the ARCHIVI_DITTA folder
            ' tree.
            fle = UCase(SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "ARCHIVI_DITTA\" & Mid(yearCode, 3, 2) & "\")
            rsu = UCase(SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "ARCHIVI_DITTA\" & newYear & "\")
            FilNam2 = Dir$(fle, vbNormal)
            Do While FilNam2 <> ""
                If FilNam2 <> "." And FilNam2 <> ".." Then
                    FilNam2 = Trim$(FilNam2)
                    NomeFle = SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "ARCHIVI_DITTA\" & Mid(yearCode, 3, 2) & "\" & FilNam2
                    NewIn1 = Len(FilNam2)
                    fa = InStr(1, FilNam2, "_", CompareMethod.Text)
                    If fa > 0 Then
                        NomeFle1 = SessionState.AppState.ClientCode & Mid(SessionState.AppState.ClientRegion, 1, Len(SessionState.AppState.ClientRegion)) & SessionState.AppState.SpacerTwenty & "ARCHIVI_DITTA\" & newYear & "\" & Mid(FilNam2, 1, fa - 3) & newYear & Mid(FilNam2, fa, NewIn1)
                        System.IO.File.Copy(NomeFle, NomeFle1, True)
                    End If
                End If
                FilNam2 = Dir$()
            Loop
            progress.Close()
            Return True
        End If
        ' Reached only when the user cancels, so the function returns its default value, False.
        Exit Function
L0:

        ' The error path closes the progress form and reports Err.Description and Err.Number
        ' before returning False.
        progress.Close()
        MsgBoxOverrides.MsgBox("Errore durante Inizializzazione anno dei Database  " & SessionState.AppState.SpacerThirty & " - " & " REPORT_ERROR:" & Chr(9) & UCase(Err.Description) & Chr(9) & "ERR-NUMBER: " & Err.Number, vbMsgBoxSetForeground, Resources2.StringTable.GetString2(1720))

        Return False
    End Function

    ''' <summary>
    ''' Runs once for each folder code chosen by the loop. Each folder's "0001" DITTE.DTA must
    ''' already exist: it is emptied and then refilled from the yearCode and prevYearCode copies. An
    ''' early return leaves the folders already handled in their new state.
    ''' </summary>
    Public Function ImportDailyRecords(yearCode As String, prevYearCode As String, dateFrom As String, dateTo As String) As Boolean
        Dim FilDB1
        Dim FilDB2
        Dim FilDB
        Dim FilDBOK As String
        Dim AppoInAP As Object
        Dim URL As Object
        Dim ch As Integer

        Dim d1 As Object
        Dim d2 As Object

        Dim Anno As Object = "0001"

        ' The loop runs BorderWidth + 1 times. For example, HeaderRowHeight = 12 and BorderWidth =
        ' 12 give URL values 13 through 25, one for each Case below.
        For URL = SessionState.AppState.HeaderRowHeight + 1 To SessionState.AppState.HeaderRowHeight + SessionState.AppState.BorderWidth + 1
            Select Case URL
                Case 13
                    AppoInAP = SessionState.AppState.ReportBodyText
                Case 14
                    AppoInAP = SessionState.AppState.FormCaptionText
                Case 15
                    AppoInAP = SessionState.AppState.FormTooltipText
                Case 16
                    AppoInAP = SessionState.AppState.ButtonBackText
                Case 17
                    AppoInAP = SessionState.AppState.ButtonFinishText
                Case 18
                    AppoInAP = SessionState.AppState.ButtonCancelText
                Case 19
                    AppoInAP = SessionState.AppState.ButtonCloseText
                Case 20
                    AppoInAP = SessionState.AppState.ButtonPrintText
                Case 21
                    AppoInAP = SessionState.AppState.ButtonBrowseText
                Case 22
                    AppoInAP = SessionState.AppState.ButtonRefreshText
                Case 23
                    AppoInAP = SessionState.AppState.ButtonExportText
                Case 24
                    AppoInAP = SessionState.AppState.ButtonSaveText
                Case 25
                    AppoInAP = SessionState.AppState.ReportNotesText
                ' Any URL outside 13–25 stops the whole import with False.
                Case Else
                    MsgBoxOverrides.MsgBox("ERRORE codice personalizzato: " & CStr(URL), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Return False
            End Select

            FilDB = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + AppoInAP + Mid(yearCode, 3, 2) + "\DITTE.DTA"
            ' A missing current-year or previous-year source is not an error: its path is blanked,
            ' and its append step is skipped further down.
            If Dir$(FilDB, vbNormal) = "" Then
                FilDB = ""
            End If
            FilDB1 = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + AppoInAP + Mid(prevYearCode, 3, 2) + "\DITTE.DTA"
            If Dir$(FilDB1, vbNormal) = "" Then
                FilDB1 = ""
            End If
            FilDB2 = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + AppoInAP + Anno + "\DITTE.DTA"
            ' The target table must exist. Without it the function stops at once.
            If Dir$(FilDB2, vbNormal) = "" Then
                MsgBoxOverrides.MsgBox("ERRORE al reperimento file: " + FilDB2 + Anno, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Return False
            End If

            ' sx_Use returns 0 when the table cannot be opened, and that case stops the import.
            ch = ApolloAPI.sx_Use(FilDB2, "tb3", 2, 3)
            If ch = 0 Then
                MsgBoxOverrides.MsgBox("ERRORE apertura file: " + FilDB2, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Return False
            End If
            ' Empties the opened "0001" table before the appends, so rows from an earlier run are
            ' not kept.
            Call ApolloAPI.sx_Zap()
            Call ApolloAPI.sx_CloseIndexes()

            'redefinisce date personalizzate
            d1 = Mid(dateFrom, 1, 2) & "/" & Mid(dateFrom, 4, 2) & "/" & Mid(dateFrom, 7, 4)
            ' Rebuilds both dates from characters 1–2, 4–5 and 7–10 of the input. For example,
            ' "01.03.2024" becomes "01/03/2024".
            d2 = Mid(dateTo, 1, 2) & "/" & Mid(dateTo, 4, 2) & "/" & Mid(dateTo, 7, 4)

            ' Builds the text passed as the third argument to both sx_AppendFrom calls, for
            ' example CLONATI\01/03/2024_AL_31/03/2024.DTA.
            FilDBOK = "CLONATI\" + d1 + "_AL_" + d2 + ".DTA"

            ' A failed append shows a message but does not stop the loop or change the result,
            ' which is still True.
            If FilDB <> "" Then
                If ApolloAPI.sx_AppendFrom(FilDB, 3, FilDBOK) = 0 Then
                    MsgBoxOverrides.MsgBox("ERRORE Copia Contenuto Tab. Mastro Ditta", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
            End If

            If FilDB1 <> "" Then
                If ApolloAPI.sx_AppendFrom(FilDB1, 3, FilDBOK) = 0 Then
                    MsgBoxOverrides.MsgBox("ERRORE Copia Contenuto Tab. Mastro Ditta", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
            End If

            ' Closes the table before the next folder is opened under the same alias.
            Call ApolloAPI.sx_CloseAll()
        Next

        Return True
    End Function

    ''' <summary>
    ''' d1 and d2 are ByRef, so the caller receives the chosen period even when the run fails. Makro
    ''' sets the dialog's UseThemeColors.
    ''' </summary>
    Function PromptAndRunPeriod(ByRef d1 As String, ByRef d2 As String, Optional ByVal Makro As Boolean = False) As Boolean
        Dim result As Short
        Dim fnd As String
        Dim fai As String
        Dim fnd2 As String

        ' The dialog is modal. Its result and period values are read before it is disposed.
        Dim fsa As New PeriodSelection.PeriodDialog
        With fsa
            .UseThemeColors = Makro
            .ShowDialog()
            result = .ResultCode
            d1 = .FromPeriod
            d2 = .ToPeriod
        End With
        fsa.Dispose()
        ' Clears the default form instance so that later uses get a fresh dialog.
        My.Forms.PeriodDialog = Nothing

        ' A nonzero ResultCode counts as cancelled, and the function returns False.
        If result Then Exit Function
        ' Compares the year in characters 7–10 of CurrencySymbol with the year of d1. When they
        ' match, the second year code is one above fnd; otherwise it is one below. For example,
        ' ClientNote "24" gives fnd "000124", and fnd2 is "125" or "123", since Val drops the
        ' leading zeros and Trim removes the space that Str adds.
        If Mid(SessionState.AppState.CurrencySymbol, 7, 4) = Mid(d1, 7, 4) Then
            fnd = "0001" & SessionState.AppState.ClientNote
            fnd2 = Str(Val(fnd) + 1).Trim
        Else
            fnd = "0001" & SessionState.AppState.ClientNote
            fnd2 = Str(Val(fnd) - 1).Trim
        End If
        ' Mid(fnd, 3, 2) takes characters 3–4, which come from the fixed "0001" prefix, so this
        ' checks the folder ending in "01".
        fai = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportNotesText & Mid(fnd, 3, 2) & "\DITTE.DTA"
        If Not System.IO.File.Exists(fai) Then
            MsgBoxOverrides.MsgBox("[ERRORE - File Ditte Anno: " & fnd & " non Presente.]", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Function
        End If

        ' The steps run in order, and each one runs only if the previous one returned True.
        If ConfirmAndCopyFiles(fnd) Then
            If ImportDailyRecords(fnd, fnd2, d1, d2) Then
                Call Connections.LicenseVerifier.RunProcess("", False, False, False)
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Only the mode values "SELDATA" and "RIPRISTINO" have any effect. "RIPRISTINO" puts back what
    ''' the last "SELDATA" saved, so the two calls must come in that order.
    ''' </summary>
    Public Sub SwitchDataSet(mode As String, newCode As String, newSymbol As String)

        If mode = "SELDATA" Then

            SessionState.AppState.IsGridSorted = False
            SessionState.AppState.RemarkText = SessionState.AppState.CurrencyCode
            SessionState.AppState.InternalNote = SessionState.AppState.CurrencySymbol

            ' Saves the current values before they are overwritten. A second "SELDATA" call
            ' without "RIPRISTINO" in between would save the "0001" values instead.
            savedClientNote = SessionState.AppState.ClientNote
            SessionState.AppState.ContactEmail = SessionState.AppState.ClientNote
            savedCurrencyCode = SessionState.AppState.CurrencyCode
            savedCurrencySymbol = SessionState.AppState.CurrencySymbol
            SessionState.AppState.CurrencyCode = newCode
            SessionState.AppState.CurrencySymbol = newSymbol
            savedDateTimeText = SessionState.AppState.CurrentDateTimeText
            SessionState.AppState.CurrentDateTimeText = SessionState.AppState.CurrencySymbol
            ' Points the session at the "0001" set before rll_setfile runs, so that file setup and
            ' the later calls use it.
            SessionState.AppState.ClientNote = "0001"
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            SessionState.AppState.StatusCode = 0

            Call Connections.LicenseVerifier.RunProcess("", False, False, False)
            Call DataImport2.DataImporter.UpdatePriceSequences()
        End If

        If mode = "RIPRISTINO" Then
            SessionState.AppState.IsGridSorted = False
            ' Restores the saved values and reruns rll_setfile so the session returns to the files
            ' chosen before the switch.
            SessionState.AppState.CurrencyCode = savedCurrencyCode
            SessionState.AppState.CurrencySymbol = savedCurrencySymbol
            SessionState.AppState.RemarkText = ""
            SessionState.AppState.InternalNote = ""
            SessionState.AppState.CurrentDateTimeText = savedDateTimeText

            SessionState.AppState.ClientNote = savedClientNote
            SessionState.AppState.ArchiveKey = savedClientNote
            FileServices.FileSetup.rll_setfile()
        End If
    End Sub

End Module
End Namespace
