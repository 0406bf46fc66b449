' Builds per-client data file and folder names from the shared session state and, when the first
' data file is missing, installs all seven files and reads setup values through the Apollo API.
' InitializePaths fills the module's public path fields, sets the status code and calls
' InstallFiles only if that file does not exist. InstallFiles reads BasePath and the seven folder
' names that InitializePaths sets, so it must not run first. Both routines end with an Apollo
' close call.
Imports Apollo




Imports System.Data.Common
Imports System.IO

Namespace App.Launcher
Module Bootstrapper

    ''' <summary>
    ''' Module-wide path state that other code can read; each field stays Nothing until
    ''' InitializePaths runs.
    ''' </summary>
    Public BasePath As String
    Public FourthFolderName As String
    Public SecondFolderName As String
    Public FirstFolderName As String
    Public ThirdFolderName As String
    Public FifthFolderName As String
    Public SixthFolderName As String
    Public SeventhFolderName As String
    ''' <summary>
    ''' For letters two to seven, the ...Path field holds the .mdf name and the ...Base field holds
    ''' the same name without an extension; letter one instead uses FirstFolderFile and
    ''' FirstFolderPath.
    ''' </summary>
    Public ThirdFolderPath As String
    Public FirstFolderFile As String
    Public SecondFolderPath As String
    Public FourthFolderPath As String
    Public FifthFolderPath As String
    Public SixthFolderPath As String
    Public SeventhFolderPath As String
    Public FirstFolderPath As String
    Public SecondFolderBase As String
    Public FourthFolderBase As String
    Public FifthFolderBase As String
    Public ThirdFolderBase As String
    Public SixthFolderBase As String
    Public SeventhFolderBase As String
    Public ClientFilePath As String
    Public SettingsFilePath As String


    Public Sub InitializePaths()
        Dim i As Integer = 0

        FirstFolderName = "Q"
        SecondFolderName = "W"
        ThirdFolderName = "E"
        FourthFolderName = "R"
        FifthFolderName = "T"
        SixthFolderName = "Y"
        SeventhFolderName = "U"

        ' If the trimmed spacer is "data\", BasePath becomes "data\temp_" and SettingsFilePath
        ' becomes "data\temp_CprM".
        BasePath = Trim(SessionState.AppState.SpacerTwenty) & "temp_"
        SettingsFilePath = BasePath & "CprM"
        ClientFilePath = BasePath & "dClient"

        ' ClientCode, ClientRegion and BasePath are joined with no separator added, so with
        ' BasePath "data\temp_" this gives ClientCode & ClientRegion & "data\temp_Q.mdf".
        FirstFolderFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & FirstFolderName & ".mdf"
        FirstFolderPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & FirstFolderName
        SecondFolderPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & SecondFolderName & ".mdf"
        SecondFolderBase = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & SecondFolderName
        ThirdFolderPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & ThirdFolderName & ".mdf"
        ThirdFolderBase = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & ThirdFolderName
        FourthFolderPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & FourthFolderName & ".mdf"
        FourthFolderBase = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & FourthFolderName
        FifthFolderPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & FifthFolderName & ".mdf"
        FifthFolderBase = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & FifthFolderName
        SixthFolderPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & SixthFolderName & ".mdf"
        SixthFolderBase = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & SixthFolderName
        SeventhFolderPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & SeventhFolderName & ".mdf"
        SeventhFolderBase = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & SeventhFolderName

        SessionState.AppState.StatusCode = 1
        ' Only FirstFolderFile is checked. InstallFiles builds the same name as FDSrc on its first
        ' pass, so the presence of the other six files is not tested here.
        If Not (File.Exists(FirstFolderFile)) Then
            InstallFiles()
        End If

        ' Runs whether or not InstallFiles was called.
        Apollo.ApolloAPI.sx_CloseAll()

    End Sub

    Public Sub InstallFiles()

        Dim i As Integer = 0

        Dim NewDir As String
        Dim FD As String
        Dim FDSrc As String

        Dim LUN As Integer
        Dim CHR As String

        ' For BasePath "data\temp_" (length 10), Mid keeps the first 9 characters, giving
        ' "data\temp". BasePath always ends in "_", so this step only removes that underscore.
        LUN = Len(Trim(BasePath))
        NewDir = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Mid(BasePath, 1, (LUN - 1))
        If Not (Directory.Exists(NewDir)) Then
            MkDir(NewDir)
        End If

        ' The values 90 to 96 only pick each of the seven folder names in turn, so the loop body
        ' runs exactly seven times.
        For i = 90 To 96
            Select Case i
                Case 90
                    CHR = FirstFolderName & ".mdf"
                Case 91
                    CHR = SecondFolderName & ".mdf"
                Case 92
                    CHR = ThirdFolderName & ".mdf"
                Case 93
                    CHR = FourthFolderName & ".mdf"
                Case 94
                    CHR = FifthFolderName & ".mdf"
                Case 95
                    CHR = SixthFolderName & ".mdf"
                Case 96
                    CHR = SeventhFolderName & ".mdf"
            End Select
            ' FD has no BasePath part, while FDSrc includes it and equals the matching .mdf name
            ' built in InitializePaths. For example, on the first pass FDSrc equals
            ' FirstFolderFile.
            FD = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & CHR
            FDSrc = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & BasePath & CHR
            FileUtilities.FileReplacer.ReplaceFile(FD, FDSrc, Resources2.StringTable.GetString2(70))
        Next i

        ' These steps run once, after all seven ReplaceFile calls have finished.
        App.Maintenance.MaintenanceTasks.RunMaintenance(False, "")
        Data.BatchRunner.RunUnorderedBatch("", True)

        Apollo.ApolloAPI.sx_Go(1)

        Dim NS As String
        Dim CS As String
        Dim cPath As String
        Dim TMP As String
        Dim Mem As String
        Dim Mes As String
        Dim Amb As String
        Dim Pfx As String

        ' The named fields are read between sx_Go(1) and sx_Close, so all reads must stay inside
        ' that span.
        NS = Apollo.ApolloAPI.sx_GetString("wWendacampania")
        CS = Apollo.ApolloAPI.sx_GetString("wWendaclienti")
        cPath = Apollo.ApolloAPI.sx_GetString("wWendadatapath").Trim
        TMP = Apollo.ApolloAPI.sx_GetString("wWendatemp")
        Mem = Apollo.ApolloAPI.sx_GetString("wWendacartelle")
        Mes = Apollo.ApolloAPI.sx_GetString("wWendames")
        Amb = Apollo.ApolloAPI.sx_GetString("wWendaambiente")
        Pfx = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112))
        Apollo.ApolloAPI.sx_Close()

        NS = Trim(cPath) & Space(40)
        CS = Trim(Mes) & Space(40)
        Mes = Pfx & "-" & Trim(Amb) & Space(40)
        Amb = Resources2.StringTable.GetString2(1319098) & Trim(Mem) & Space(40)
        TMP = Resources2.StringTable.GetString2(208240) & Trim(TMP) & Space(40)

    End Sub


End Module
End Namespace
