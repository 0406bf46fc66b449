' Rebuilds data tables through the Apollo xBase API. Each pass copies a source table to a
' temporary file, opens it, empties it, appends records from a target file, copies the temp file
' back over that target when the append returns nonzero, and then deletes the temp file. The first
' block handles one table when BuildLimit is below 130 and also rewrites two fields in records 1
' to 4. The second block repeats the pattern for four name/target pairs when PatchLevel is below
' 138 or MajorVersion is below 2. EnsureDirectoryExists creates a folder and deploys data files
' when CacheMinutes is 6 or 7.
Imports System.IO
Imports SessionState

Namespace DatabaseRepair
Partial Module DatabaseMaintenance
    Dim LastCheckTicks As Long
    Public DatabaseVersion As String = ""
    Dim _currentStep As Integer = 0

    Public Function SyncTempFiles() As Boolean

        ' Becomes True when either block runs, so callers can tell that a rebuild was attempted.
        Dim result As Boolean = False

        If BuildLimit < 130 Then

            result = True

            Dim sourceFilePath As String = AppState.PathSeparatorPrefix & AppState.ArchiveBaseName & ""

            '1) RACCOLTA DATI E COMPRESSIONE ARCHIVIO
            Dim j As Integer
            ' Builds a temp-folder path from a random name with its extension removed, so each run
            ' works on a fresh copy.
            Dim destFileNameCtrL As String = Path.GetRandomFileName()
            destFileNameCtrL = Path.ChangeExtension(destFileNameCtrL, "")
            destFileNameCtrL = Path.Combine(Path.GetTempPath(), destFileNameCtrL)
            FileUtilities.FileReplacer.ReplaceFile(sourceFilePath, destFileNameCtrL, "")

            ' sx_Use returning 0 is treated as failure. Cancel ends the application, and any other
            ' answer retries the open.
            Do
                j = Apollo.ApolloAPI.sx_Use(destFileNameCtrL, "", 2, 3)
                If j = 0 Then
                    If QuickMastro.MsgBoxOverrides.MsgBox("" & destFileNameCtrL, vbOKCancel Or vbYesNo Or vbQuestion, "") = MsgBoxResult.Cancel Then AmountTools.AppHelpers.ExitApplication(False, "")
                Else
                    Exit Do
                End If
            Loop
            Apollo.ApolloAPI.sx_Zap()
            Apollo.ApolloAPI.sx_Pack()
            ' Makes the opened work area current, so the append below fills that table.
            Apollo.ApolloAPI.sx_Select(j)

            ' j is reused to hold the append result, and that result decides the copy-back below.
            j = Apollo.ApolloAPI.sx_AppendFrom(AppState.ReportExtraColumnAG, 3, "")

            If BuildLimit < 130 Then

                ' Records 1 to 4 each get the same fixed values in the citic and qydq fields.
                For Each I In New Integer() {1, 2, 3, 4}

                    Apollo.ApolloAPI.sx_Go(I)
                    Apollo.ApolloAPI.sx_Replace("citic", &H400, ApolloFormatting.ByteConverter.ToDefaultBytes("nml"))
                    Apollo.ApolloAPI.sx_Replace("qydq", &H400, ApolloFormatting.ByteConverter.ToDefaultBytes("cgl"))
                Next

            End If
            ' Closes every table so the files are released before they are copied or deleted.
            Apollo.ApolloAPI.sx_CloseAll()

            If j <> 0 Then FileUtilities.FileReplacer.ReplaceFile(destFileNameCtrL, AppState.ReportExtraColumnAG, "")
            If System.IO.File.Exists(destFileNameCtrL) Then
                Kill(destFileNameCtrL)
            End If

        End If

        If PatchLevel < 138 Or MajorVersion < 2 Then

            result = True

            For j As Integer = 1 To 4

                ' These defaults match case 1, so the variables are never unset if the Select
                ' matches nothing.
                Dim n As String = AppState.ButtonIgnoreText
                Dim m As String = AppState.ReportExtraColumnAE

                Select Case j

                    Case 1
                        n = AppState.ButtonIgnoreText
                        m = AppState.ReportExtraColumnAE

                    Case 2
                        n = AppState.ButtonGridText
                        m = AppState.ReportExtraColumnAR

                    Case 3
                        n = AppState.ButtonTodayText
                        m = AppState.ReportExtraColumnAS

                    Case 4
                        n = AppState.ButtonWeekText
                        m = AppState.ReportExtraColumnAT

                End Select

                Dim sourceFilePathNC As String = AppState.PathSeparatorPrefix & n & ""
                Dim filedestinationPathC As String = Path.GetTempFileName().Replace("", "")

                FileUtilities.FileReplacer.ReplaceFile(sourceFilePathNC, filedestinationPathC, "")

                Dim i As Integer

                Do
                    i = Apollo.ApolloAPI.sx_Use(filedestinationPathC, "", 2, 3)
                    If i = 0 Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("" & filedestinationPathC, vbOKCancel Or vbYesNo Or vbQuestion, "") = MsgBoxResult.Cancel Then AmountTools.AppHelpers.ExitApplication(False, "")
                    Else
                        Exit Do
                    End If
                Loop

                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Select(i)

                ' Appends from m into the emptied copy. A zero result leaves m untouched.
                Dim j2 As Integer = Apollo.ApolloAPI.sx_AppendFrom(m, 3, "")
                Apollo.ApolloAPI.sx_CloseAll()

                If j2 <> 0 Then FileUtilities.FileReplacer.ReplaceFile(filedestinationPathC, m, "")
                If System.IO.File.Exists(filedestinationPathC) Then
                    Kill(filedestinationPathC)
                End If

            Next

        End If


        Return result

    End Function

    Public Function EnsureDirectoryExists() As Boolean
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            ' A failed MkDir is only reported, and the data files are still deployed afterwards.
            If Not System.IO.Directory.Exists(AppState.SearchScope) Then Try : MkDir(AppState.SearchScope) : Catch ex As Exception : QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "") : End Try

            App.Deployment.FileDeployer.CopyDataFiles(False)

        End If

    End Function

End Module
End Namespace
