' Prepares a machine-wide setup for the application: it makes sure the common folders exist, and
' creates or opens a small two-field settings table under the common application data folder. From
' that table it derives a client drive code and a data path prefix, checks the drive against the
' system's drives, and, when the data folder is incomplete, builds its folder tree and copies
' bundled files into it. PrepareInstallation drives the whole sequence and publishes its results
' into AppState and this module's public fields. CanAccessDirectory and CopyDirectoryTree are
' helpers it calls.
Imports Resources2
Imports SessionState
Imports ApolloFormatting
Imports AmountTools
Imports FolderSetup

Namespace DatabaseSetup
Module SetupInstaller

    Public InstallStage As Short
    ''' <summary>
    ''' DataFolder, IniFilePath, StartupSubfolder and InstallFolder are filled only by
    ''' PrepareInstallation, so read them after it has run.
    ''' </summary>
    Public DataFolder As String = ""
    Private IniFilePath As String = ""
    Public StartupSubfolder As String
    Public InstallFolder As String

    ''' <summary>
    ''' Tests readability by listing subdirectories; any exception, such as a missing path or denied
    ''' access, yields False. An empty or Nothing argument throws before the Try is reached.
    ''' </summary>
    Public Function CanAccessDirectory(ByVal dirPath As String) As Boolean
        ' A one-character argument is treated as a drive code and gets a suffix first, so "D" is
        ' probed as "D" followed by that suffix.
        If dirPath.Length = 1 Then dirPath = dirPath & StringTable.GetString2(416556)
        Dim b As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(dirPath)
        Try
            b.GetDirectories()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub PrepareInstallation(Optional basePath As String = "")
        Dim lBase As String = "", lThisPc As String = "", lBalance As String = ""
        Try
            ' Each of these folder creations reports a failure in a message box and carries on, so
            ' setup continues without the folder.
            If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) Then
                Try
                    System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1260536))
                End Try
            End If
            If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)) Then
                Try
                    System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments))
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1260568))
                End Try
            End If
            If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & StringTable.GetString2(37208) & AppState.VersionLabel) Then
                Try
                    System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & StringTable.GetString2(37208) & AppState.VersionLabel)
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1260602))
                End Try
            End If

            ' Both branches put lThisPc in the same folder under common application data. They
            ' differ in InstallFolder: it is the startup path with a suffix removed when the path
            ' ends in that suffix, and the Program Files folder otherwise.
            If Application.StartupPath.ToUpper.EndsWith(StringTable.GetString2(1172036)) Then
                lThisPc = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString2(37208) & AppState.VersionLabel
                StartupSubfolder = StringTable.GetString2(1172048)
                InstallFolder = Application.StartupPath.ToUpper.Replace(StringTable.GetString2(1260636), "")
            Else
                lThisPc = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString2(37208) & AppState.VersionLabel
                StartupSubfolder = ""
                InstallFolder = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & StringTable.GetString2(37208) & AppState.VersionLabel
            End If

            ' Cleared after the branch whatever it set, so the lBalance fallback below uses the
            ' startup path alone; lThisPc is recomputed the same way.
            StartupSubfolder = ""
            lThisPc = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString2(37208) & AppState.VersionLabel
            If Not System.IO.Directory.Exists(lThisPc) Then
                Try
                    System.IO.Directory.CreateDirectory(lThisPc)
                Catch ex As Exception
                End Try
            End If

            Dim lStartUpDisk As String = Environment.SystemDirectory.Substring(0, 1)
            ' A missing or blank client code gets the default so that lBase always starts with a
            ' character.
            If AppState.ClientCode Is Nothing OrElse AppState.ClientCode.Trim = "" Then
                AppState.ClientCode = StringTable.GetString2(58)
            End If
            ' lBase is the client code followed by the product code; its first character later
            ' becomes the client code again.
            lBase = AppState.ClientCode & AppState.ProductCode

            If InstallFolder <> "" Then
                lBalance = InstallFolder
            Else
                lBalance = Application.StartupPath & StartupSubfolder
            End If

            ' The settings table lives in the per-machine folder, so every user of the machine
            ' shares one copy.
            IniFilePath = Trim(lThisPc & StringTable.GetString2(416504))
            AppState.ClientRegion = AppState.ProductCode
            AppState.PathSeparatorPrefix = lBase

        Catch ex As Exception
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & StringTable.GetString2(1260712) & AppState.ClientRegion & StringTable.GetString2(1260772) & AppState.PathSeparatorPrefix, MsgBoxStyle.Critical, StringTable.GetString2(2244))
        End Try
        ' First run only: a return of 0 from sx_CreateNew is treated as failure and ends the
        ' application. Otherwise two fields are defined and one record is appended holding the
        ' install root and lBase.
        If Not System.IO.File.Exists(IniFilePath) Then
            Dim lResult As Integer = Apollo.ApolloAPI.sx_CreateNew(IniFilePath, StringTable.GetString2(1260806), 3, 2)
            If lResult = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1260820) & IniFilePath, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                AppHelpers.ExitApplication(False, "")
                Exit Sub
            End If
            Apollo.ApolloAPI.sx_CreateField(StringTable.GetString2(1260862), StringTable.GetString2(58), 100, 0)
            Apollo.ApolloAPI.sx_CreateField(StringTable.GetString2(416536), StringTable.GetString2(58), 100, 0)
            If Apollo.ApolloAPI.sx_CreateExec() Then
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1260862), 1024, ByteConverter.ToDefaultBytes(lBalance))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(416536), 1024, ByteConverter.ToDefaultBytes(lBase))
                Apollo.ApolloAPI.sx_Close()
            Else
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1260880) & IniFilePath, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                AppHelpers.ExitApplication(False, "")
                Exit Sub
            End If
            Apollo.ApolloAPI.sx_Close()
        End If

        ' The settings table path is handed on here, and no open call follows before the field
        ' reads and writes below, so they act on whatever state this call leaves.
        Dim aProvider As String = IniFilePath
        Dim aPasssword As String = StringTable.GetString2(70)
        Global.Data.BatchRunner.RunCaptureLoop(aProvider, aPasssword, True)

        Dim lPath As String = lBalance
        Dim lDriveLetter As String = ""

        ' The install root is rewritten on every start, so the stored path follows the folder the
        ' program now runs from.
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1260862), 1024, ByteConverter.ToDefaultBytes(lPath))
        ' The stored value wins over the default built earlier, unless basePath overrides it next.
        lBase = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(416536)))
        If basePath <> "" Then
            ' Only the first character of basePath is kept, so "E:\Data" gives "E" followed by the
            ' product code.
            lBase = basePath.Substring(0, 1) & AppState.ProductCode
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(416536), 1024, ByteConverter.ToDefaultBytes(lBase))
        End If

        ' The client code is the first character of lBase, e.g. "D" when lBase is "D" plus the
        ' product code. An empty stored field leaves it blank, which the check below replaces with
        ' the default.
        AppState.ClientCode = Trim(Mid(lBase, 1, 1))

        If AppState.ClientCode = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1260940) & UCase(AppState.ClientCode) & StringTable.GetString2(1261062), MsgBoxStyle.Information, StringTable.GetString2(1720))
            AppState.ClientCode = StringTable.GetString2(58)
        End If

        ' The client code must name an existing, readable drive whose type is not Unknown. Each
        ' failed check shows a message and falls back to the default code, with lBase rebuilt to
        ' match.
        If System.IO.Directory.Exists(AppState.ClientCode & StringTable.GetString2(416556)) Then
            If Not CanAccessDirectory(AppState.ClientCode) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1261160) & UCase(AppState.ClientCode) & StringTable.GetString2(1261062), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                AppState.ClientCode = StringTable.GetString2(58)
                lBase = StringTable.GetString2(58) & AppState.ProductCode
            End If

            For Each RiDriv As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives
                ' Drive names are compared case-insensitively on their first character only. After
                ' a fallback, the later iterations compare against the new default code.
                If String.Equals(AppState.ClientCode, RiDriv.Name.Substring(0, 1), StringComparison.OrdinalIgnoreCase) Then
                    If RiDriv.DriveType = System.IO.DriveType.Unknown Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1261282) & AppState.ClientCode & StringTable.GetString2(1261322), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        AppState.ClientCode = StringTable.GetString2(58)
                        lBase = StringTable.GetString2(58) & AppState.ProductCode
                    End If
                End If
            Next

        Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1261282) & AppState.ClientCode & StringTable.GetString2(1261322), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            AppState.ClientCode = StringTable.GetString2(58)
            lBase = StringTable.GetString2(58) & AppState.ProductCode
        End If

        ' These values are published before the second-record check, which may still change the
        ' region and prefix.
        AppState.PendingResult = lBalance
        AppState.ClientRegion = AppState.ProductCode
        AppState.PathSeparatorPrefix = lBase

        ' Record 2 acts as a switch. If it is missing, a blank record is appended so the read has
        ' a record to work on.
        Apollo.ApolloAPI.sx_Go(2)
        If Apollo.ApolloAPI.sx_Eof() Then
            Apollo.ApolloAPI.sx_AppendBlank()
        End If
        Dim SIS_PWD As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(416536)).Trim
        ' When the switch matches, the product code is dropped: the prefix becomes the client code
        ' plus the same suffix CanAccessDirectory appends to a drive code.
        If SIS_PWD = StringTable.GetString2(30576) Then
            AppState.ClientRegion = StringTable.GetString2(416556)
            AppState.PathSeparatorPrefix = AppState.ClientCode & AppState.ClientRegion
            lBase = AppState.PathSeparatorPrefix
        End If
        ' Record 1 gets the final lBase, so a basePath override or a drive fallback is kept for
        ' the next start.
        Apollo.ApolloAPI.sx_Go(1)
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(416536), 1024, ByteConverter.ToDefaultBytes(lBase))
        Apollo.ApolloAPI.sx_Close()

        DataFolder = lThisPc
        Dim lPDscFil As String = AppState.PathSeparatorPrefix
        ' The tree is built only when the prefix folder or its marker file is missing, so a
        ' complete setup skips every creation and copy below. Both tests are evaluated because Or
        ' does not short-circuit, which is harmless here.
        If Not System.IO.Directory.Exists(lPDscFil) Or Not System.IO.File.Exists(lPDscFil & StringTable.GetString2(1261388)) Then
            If Not System.IO.Directory.Exists(lPDscFil) Then
                Try
                    ' Each MkDir failure is reported and the next folder is still attempted.
                    MkDir(lPDscFil)
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & StringTable.GetString2(1866) & lPDscFil, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                End Try
            End If

            If Not System.IO.Directory.Exists(lPDscFil & StringTable.GetString2(1261412)) Then
                Try
                    MkDir(lPDscFil & StringTable.GetString2(1261412))
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & StringTable.GetString2(1866) & lPDscFil, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                End Try
            End If

            If Not System.IO.Directory.Exists(lPDscFil & StringTable.GetString2(1063034)) Then
                Try
                    MkDir(lPDscFil & StringTable.GetString2(1063034))
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & StringTable.GetString2(1866) & lPDscFil, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                End Try
            End If

            If Not System.IO.Directory.Exists(lPDscFil & StringTable.GetString2(903316)) Then
                Try
                    MkDir(lPDscFil & StringTable.GetString2(903316))
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & StringTable.GetString2(1866) & lPDscFil, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                End Try
            End If

            ' This folder is built from the client code and AppState.LicenseOwner, not from the
            ' prefix.
            If Not System.IO.Directory.Exists(AppState.ClientCode & AppState.LicenseOwner) Then
                Try
                    MkDir(AppState.ClientCode & AppState.LicenseOwner)
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & StringTable.GetString2(1866) & lPDscFil, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                End Try
            End If

            If Not System.IO.Directory.Exists(lPDscFil & StringTable.GetString2(425030)) Then
                Try
                    MkDir(lPDscFil & StringTable.GetString2(425030))
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & StringTable.GetString2(1866) & lPDscFil, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                End Try
            End If

            Dim tApplicationPath As String = Application.StartupPath
            ' Mirrors the startup-path suffix test at the top of PrepareInstallation, so the copy
            ' source matches where the program actually runs.
            If tApplicationPath.ToUpper.EndsWith(StringTable.GetString2(1172036)) Then
                tApplicationPath = tApplicationPath & StringTable.GetString2(1172048)
            End If

            ' Both copies use the same source and destination. CopyDirectoryTree overwrites
            ' existing files, so its copies replace any file of the same name already there.
            SetupRoutines.CopyMatchingFiles(tApplicationPath & StringTable.GetString2(1261428), lPDscFil & StringTable.GetString2(1261458))
            CopyDirectoryTree(tApplicationPath & StringTable.GetString2(1261428), lPDscFil & StringTable.GetString2(1261458))
        End If

    End Sub

    ''' <summary>
    ''' Copies every file and then recurses into each subfolder, overwriting files that already
    ''' exist. It returns False after a message box when the source is missing or an exception
    ''' escapes at this level. The result of each recursive call is not checked, so a failing
    ''' subfolder shows its own message while its parent can still return True.
    ''' </summary>
    Public Function CopyDirectoryTree(ByVal sourceDir As String, ByVal destinationDir As String) As Boolean
        Try
            If Not System.IO.Directory.Exists(sourceDir) Then
                System.Windows.Forms.MessageBox.Show(StringTable.GetString2(1261488) & sourceDir, StringTable.GetString2(568), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Return False
            End If

            If Not System.IO.Directory.Exists(destinationDir) Then
                System.IO.Directory.CreateDirectory(destinationDir)
            End If

            Dim files() As String = System.IO.Directory.GetFiles(sourceDir)
            For Each sourceFile As String In files
                ' GetFileName keeps only the name, so each file lands directly in destinationDir.
                ' For a subfolder it yields the last path segment, which rebuilds the same tree
                ' shape under the destination.
                Dim destFile As String = System.IO.Path.Combine(destinationDir, System.IO.Path.GetFileName(sourceFile))
                System.IO.File.Copy(sourceFile, destFile, True)
            Next

            Dim sourceSubDirs() As String = System.IO.Directory.GetDirectories(sourceDir)
            For Each subDir As String In sourceSubDirs
                Dim destSubDir As String = System.IO.Path.Combine(destinationDir, System.IO.Path.GetFileName(subDir))
                CopyDirectoryTree(subDir, destSubDir)
            Next

            Return True
        Catch ex As System.UnauthorizedAccessException
            ' Access denials get their own message naming the destination. Any other failure names
            ' both the source and the destination.
            System.Windows.Forms.MessageBox.Show(ex.Message & StringTable.GetString2(1261562) & destinationDir & StringTable.GetString2(1261598), StringTable.GetString2(1261824), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message & StringTable.GetString2(1261888) & sourceDir & StringTable.GetString2(1261980) & destinationDir, StringTable.GetString2(568), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Return False
        End Try
    End Function


End Module
End Namespace
