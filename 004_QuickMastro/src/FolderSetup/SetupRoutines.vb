' Prepares the program's working folders and reads a fixed-length record from a file under
' SessionState.AppState.PathSeparatorPrefix. RunSetup decodes that record, stores fixed-position
' fields in SessionState.AppState and returns at once when the stored value's leading characters
' match Activation.LicenseChecks.AppName. Otherwise it either exits the application or falls
' through to creating folders and copying two install subfolders through CopyDirectory, then
' exits. CopyDirectory copies a tree recursively, and its flag decides whether files with four
' listed suffixes are skipped or only have their copy errors hidden. CopyMatchingFiles copies the
' files matching a Dir$ pattern into one folder.
Imports System.IO
Imports QuickMastro

Namespace FolderSetup
    Module SetupRoutines
        ''' <summary>
        ''' Set only by CopyMatchingFiles, which holds the name of the file being copied and clears
        ''' it afterwards, so it stays filled only when that copy raised an error.
        ''' </summary>
        Private FileCopiato As String = ""
        ''' <summary>
        ''' Returns False only when the install folder or the root of the base path is missing.
        ''' Every other path ends at the Errore label and returns True, including the runs that call
        ''' ExitApplication first.
        ''' </summary>
        Public Function RunSetup() As Boolean
            Dim ApplicationDataPath As String
            Dim DesPath As String
            ' Because the handler ends in Resume Next, any failing step, including exceptions
            ' thrown inside CopyDirectory, shows a message and execution carries on with the
            ' following statement.
            On Error GoTo ErrorCopy
            ' When the startup folder ends with the given table string, that folder becomes the
            ' install folder and StartupSubfolder is set. Line-102 logic later appends the same
            ' subfolder string to InstallFolder under another condition.
            If Application.StartupPath.ToUpper.EndsWith(Resources2.StringTable.GetString2(1172036)) Then
                DatabaseSetup.SetupInstaller.InstallFolder = Application.StartupPath
                DatabaseSetup.SetupInstaller.StartupSubfolder = Resources2.StringTable.GetString2(1172048)
            End If
            If Not Directory.Exists(DatabaseSetup.SetupInstaller.InstallFolder) Then
                MsgBox(Resources2.StringTable.GetString2(1293652) &
                    DatabaseSetup.SetupInstaller.InstallFolder &
                    Resources2.StringTable.GetString2(1293692), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return False
            End If
            ApplicationDataPath = SessionState.AppState.PathSeparatorPrefix & Resources2.StringTable.GetString2(1261388)
            Dim LKey As Integer

            Dim X3 As String
            Dim Checker As String
            Dim CheckerOnFile As String
            '
            If File.Exists(ApplicationDataPath) Then
                ' Opens file number 1 with a 132-character record length and reads exactly one
                ' record of 132 characters into X3.
                FileOpen(1, ApplicationDataPath, OpenMode.Input, OpenAccess.Default, OpenShare.Default, 132)
                X3 = InputString(1, 132)
                FileClose(1)
            Else
                ' Skipping ahead leaves X3 and Appo_cdnos unassigned, so the setup section runs
                ' with Appo_cdnos still Nothing.
                GoTo NolicenseFound
            End If
            Dim AppoAscii As String
            Dim Appo_cdnos As String
            '
            '
            ApplicationDataPath = SessionState.AppState.PathSeparatorPrefix & SessionState.AppState.ReportSourceText & Resources2.StringTable.GetString2(177556)
            ' The empty Then branch means that when this second file is absent, no decoding or
            ' comparison happens and control drops into the setup section.
            If Not File.Exists(ApplicationDataPath) Then
            Else
                ' A short record only produces a message; decoding and slicing still go ahead with
                ' whatever was read.
                If Len(X3) < 132 Then
                    MsgBox(Resources2.StringTable.GetString2(1293756), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
                AppoAscii = ""
                AppoAscii = CodeValues.DataHelper.DecodeFiscalCode(X3, True)
                ' The decoded text is cut by fixed positions: 1–2 numeric into CODINT, 3–12 into
                ' CODICE_SIAE, 13–47 into Partita_IVA, 52, 60 and 101–106 into the remaining
                ' fields.
                SessionState.AppState.CODINT = Val(Mid(AppoAscii, 1, 2))
                SessionState.AppState.CODICE_SIAE = Mid(AppoAscii, 3, 10)
                SessionState.AppState.Partita_IVA = Mid(AppoAscii, 13, 35)
                CheckerOnFile = Mid(AppoAscii, 52, 1)
                Activation.LicenseChecks.LastNotice = Mid(AppoAscii, 101, 6)
                ' Padding with 120 spaces guarantees six characters, while LastNotice above can
                ' come out shorter or empty. For example, a 100-character decoded text gives
                ' LastNotice "" and Appo_cdnos six spaces.
                Appo_cdnos = Mid(AppoAscii & Space(120), 101, 6)
                SessionState.AppState.Info5 = Mid(AppoAscii, 60, 1)
                Dim PezziDelloString As String
                Dim NumeSeriale As Integer
                Dim NumOk As Integer
                PezziDelloString = ""
                NumOk = 0
                NumeSeriale = 1
                ' With a Partita_IVA of six or more characters, NumOk grows each pass, so
                ' characters 1, 3 and 5 are taken. Shorter values take characters 1, 2 and 3.
                For LKey = 1 To 3
                    PezziDelloString = PezziDelloString & Mid(SessionState.AppState.Partita_IVA, NumeSeriale + NumOk, 1)
                    If Len(SessionState.AppState.Partita_IVA) >= 6 Then NumOk = NumOk + 1
                    NumeSeriale = NumeSeriale + 1
                Next
                ' Appends the decimal character codes of characters 6 down to 1. For "123456", the
                ' first loop gives "135", and this loop adds "545352515049".
                For LKey = 6 To 1 Step -1
                    PezziDelloString = PezziDelloString & Trim(Str(Asc(Mid(SessionState.AppState.Partita_IVA, LKey, 1))))
                Next
                ' Keeps the first 12 characters and adds character 2. The "123456" example gives
                ' "135545352515" plus "2", which is "1355453525152".
                PezziDelloString = Mid(PezziDelloString, 1, 12) & Mid(SessionState.AppState.Partita_IVA, 2, 1)
                SessionState.AppState.Codice_Controllo_IVA = Resources2.StringTable.GetString2(1293810) & Mid(SessionState.AppState.CODICE_SIAE, 7, 4) & Resources2.StringTable.GetString2(666) & PezziDelloString
                Checker = UCase(Trim(Activation.LicenseChecks.AppName))
                LKey = Len(Checker)
                ' Compares only as many leading characters of LastNotice, padded to six, as the
                ' trimmed AppName has, ignoring case. A match ends RunSetup with True and skips
                ' all folder work.
                If UCase(Mid(Activation.LicenseChecks.LastNotice & Space(6), 1, LKey)) <> Checker Then
                    ' Numeric comparison through Val. For example, LastNotice "120" against
                    ' AppName "115" shows a message and exits, while "110" against "115" asks the
                    ' user instead.
                    If Val(Activation.LicenseChecks.LastNotice) > Val(Activation.LicenseChecks.AppName) Then
                        MsgBox(Resources2.StringTable.GetString2(1293824) &
                        Resources2.StringTable.GetString2(1293914) & Activation.LicenseChecks.AppName & Resources2.StringTable.GetString2(1293978) & Activation.LicenseChecks.LastNotice & Resources2.StringTable.GetString2(929358), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        AmountTools.AppHelpers.ExitApplication(False, "")
                        GoTo Errore
                    Else
                        ' Answering Yes falls through to the setup section below. Answering No
                        ' exits the application and returns True via Errore.
                        If MsgBox(Resources2.StringTable.GetString2(1294022) &
                        Activation.LicenseChecks.AppName & Resources2.StringTable.GetString2(1293978) & Activation.LicenseChecks.LastNotice & Resources2.StringTable.GetString2(1294172), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        Else
                            AmountTools.AppHelpers.ExitApplication(False, "")
                            GoTo Errore
                        End If
                    End If
                Else
                    Return True
                End If
            End If
NolicenseFound:
            '
            Dim Octalp As String
            Octalp = SessionState.AppState.PathSeparatorPrefix
            ' GetPathRoot yields the drive or share root of the base path. A missing root stops
            ' setup with False before any folder is created.
            Dim PathUnita As String = System.IO.Path.GetPathRoot(Octalp)
            If Not Directory.Exists(PathUnita) Then
                MsgBox(Resources2.StringTable.GetString2(1294234) &
                PathUnita &
                Resources2.StringTable.GetString2(1293692), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return False
            End If
            ' Uses the same lowercase test as the source-path lines below to decide whether
            ' InstallFolder gets the StartupSubfolder string appended.
            If DatabaseSetup.SetupInstaller.InstallFolder.ToLower.Contains(Resources2.StringTable.GetString2(1294250)) Then DatabaseSetup.SetupInstaller.InstallFolder &= Resources2.StringTable.GetString2(1172048)
            '    
            If Not Directory.Exists(Octalp) Then
                ' Creates the base folder first and then two subfolders under it. Each creation is
                ' guarded, so existing folders are left as they are.
                Directory.CreateDirectory(Octalp)
            End If
            If Not Directory.Exists(Octalp & Resources2.StringTable.GetString2(425030)) Then
                Directory.CreateDirectory(Octalp & Resources2.StringTable.GetString2(425030))
            End If
            If Not Directory.Exists(Octalp & Resources2.StringTable.GetString2(1294262)) Then
                Directory.CreateDirectory(Octalp & Resources2.StringTable.GetString2(1294262))
            End If

            If Not Directory.Exists(DesPath) Then
                Directory.CreateDirectory(SessionState.AppState.PathSeparatorPrefix & SessionState.AppState.DefaultPageLabel)
            End If
            'ora cerchaimo il file di at da passare 
            Dim SourcePathtmp As String = DatabaseSetup.SetupInstaller.InstallFolder & Resources2.StringTable.GetString2(1294294)
            Dim DestinationPathTmp As String = SessionState.AppState.PathSeparatorPrefix & SessionState.AppState.DefaultPageLabel
            If DatabaseSetup.SetupInstaller.InstallFolder.ToLower.Contains(Resources2.StringTable.GetString2(1294250)) Then SourcePathtmp = DatabaseSetup.SetupInstaller.InstallFolder & Resources2.StringTable.GetString2(1294294)
            ' Passing False makes CopyDirectory overwrite every destination file and stay silent
            ' only about copy failures on the four listed suffixes.
            CopyDirectory(SourcePathtmp, DestinationPathTmp, False)
            SourcePathtmp = DatabaseSetup.SetupInstaller.InstallFolder & Resources2.StringTable.GetString2(1294314)
            DestinationPathTmp = SessionState.AppState.PathSeparatorPrefix
            If DatabaseSetup.SetupInstaller.InstallFolder.ToLower.Contains(Resources2.StringTable.GetString2(1294250)) Then SourcePathtmp = DatabaseSetup.SetupInstaller.InstallFolder & Resources2.StringTable.GetString2(1294314)
            ' The second subfolder of the install folder is copied straight into the base folder
            ' rather than into a subfolder.
            CopyDirectory(SourcePathtmp, DestinationPathTmp, False)
            My.Forms.frm_ShowResult.Visible = False
            My.Forms.frm_ShowResult.Close()
            ' Restores LastNotice to the padded six characters saved before the comparison, or to
            ' Nothing when the decoding branch was skipped.
            Activation.LicenseChecks.LastNotice = Appo_cdnos
            MsgBox(Resources2.StringTable.GetString2(1294330), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1294486))

            ' After the exit call, execution still falls into the Errore label and returns True.
            AmountTools.AppHelpers.ExitApplication(False, "")
            '
Errore:
            Return True
            '
ErrorCopy:
            ' Error 75 is Visual Basic's path/file access error, and its message includes the base
            ' path. Other errors show their number in the caption.
            If Err.Number = 75 Then
                MsgBox(Err.Description & Resources2.StringTable.GetString2(1294506) &
                    SessionState.AppState.PathSeparatorPrefix & Resources2.StringTable.GetString2(1294538), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1294626))
            Else
                MsgBox(Err.Description, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1294668) & Str(Err.Number))
            End If
            ' Continues with the statement after the one that failed, so a failed folder creation
            ' or copy does not stop the remaining steps.
            Resume Next
        End Function
        '
        Public Sub CopyDirectory(SourcePath As String,
                           DestinationPath As String, Optional Sovrascrivi As Boolean = True)
            ' Create the destination directory if it doesn't exist.
            If Not System.IO.Directory.Exists(DestinationPath) Then
                System.IO.Directory.CreateDirectory(DestinationPath)
            End If

            ' Copy all files from the source directory to the destination directory.
            For Each File As String In System.IO.Directory.GetFiles(SourcePath)
                Dim fileName As String = System.IO.Path.GetFileName(File)
                If fileName IsNot Nothing Then
                    Dim destFile As String = System.IO.Path.Combine(DestinationPath, fileName)
                    ' With the flag True, files ending in any of the four suffixes are not copied
                    ' at all, even when the destination lacks them. All other files overwrite and
                    ' report failures.
                    If Sovrascrivi Then
                        If fileName.ToLower.EndsWith(Resources2.StringTable.GetString2(478570)) Or
                                       fileName.ToLower.EndsWith(Resources2.StringTable.GetString2(477956)) Or
                                       fileName.ToLower.EndsWith(Resources2.StringTable.GetString2(1294694)) Or
                                       fileName.ToLower.EndsWith(Resources2.StringTable.GetString2(268026)) Then
                            'CASO ESCLUSO NON SOVRASCRIVO 
                        Else
                            Try
                                System.IO.File.Copy(File, destFile, True)
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            End Try

                        End If
                    Else
                        ' With the flag False, every file is copied with overwrite, and a failure
                        ' is reported only when the name lacks all four suffixes.
                        Try
                            System.IO.File.Copy(File, destFile, True)
                        Catch ex As Exception
                            If fileName.ToLower.EndsWith(Resources2.StringTable.GetString2(478570)) Or
                                       fileName.ToLower.EndsWith(Resources2.StringTable.GetString2(477956)) Or
                                       fileName.ToLower.EndsWith(Resources2.StringTable.GetString2(1294694)) Or
                                       fileName.ToLower.EndsWith(Resources2.StringTable.GetString2(268026)) Then
                                'CASO ESCLUSO NON SOVRASCRIVO 
                            Else
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            End If

                        End Try

                    End If
                End If
            Next

            ' Copy all subdirectories from the source directory to the destination directory.
            For Each subDirectory As String In System.IO.Directory.GetDirectories(SourcePath)
                Dim directoryName As String = System.IO.Path.GetFileName(subDirectory)
                If directoryName IsNot Nothing Then
                    Dim destDirectory As String = System.IO.Path.Combine(DestinationPath, directoryName)

                    ' Recursively copy the subdirectory and its contents.
                    Try
                        ' The same flag is passed down to every level. An exception from a
                        ' subtree, such as an unreadable folder, is shown and the loop moves on to
                        ' the next sibling, while errors on the top SourcePath itself propagate to
                        ' the caller.
                        CopyDirectory(subDirectory, destDirectory, Sovrascrivi)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    End Try

                End If
            Next
            '
        End Sub
        ''' <summary>
        ''' SourcePath is a Dir$ pattern. The function returns True unless a copy fails with an
        ''' error other than 75, in which case it returns False after the first failure without
        ''' copying the rest.
        ''' </summary>
        Public Function CopyMatchingFiles(SourcePath As String, DestinationPath As String) As Boolean
            On Error GoTo Errore
            ' Lets pending window messages run before the copy loop blocks the interface.
            Application.DoEvents()
            'Creating a directory
            Dim madre As String
            Dim f As String
            Dim FileDest As String
            ' The result is set to True here and becomes False when a copy fails.
            CopyMatchingFiles = True
            ' The folder part is everything up to and including the last occurrence of the table
            ' string, and the matched file names are appended to it to build full source paths.
            madre = Mid(SourcePath, 1, InStrRev(SourcePath, Resources2.StringTable.GetString2(37208)))
            FileDest = Trim(DestinationPath)
            If Not Directory.Exists(DestinationPath) Then
                MkDir(FileDest)
            End If
            'SE LA DIRECTORY DESTINAZIONE NON è TERMINATA CON IL CARATTERE \ LA INSERIAMO
            If Right(FileDest, 1) <> Resources2.StringTable.GetString2(37208) Then FileDest = FileDest & Resources2.StringTable.GetString2(37208)
            ' Dir() without arguments continues the enumeration started here, so no other Dir$
            ' call may run inside this loop. An empty result ends it.
            f = Dir$(SourcePath, FileAttribute.Normal)
            Do While Len(f) > 0
                ' Names equal to this table string, ignoring case, are left out of the copy.
                If UCase(f) <> Resources2.StringTable.GetString2(1128114) Then
                    FileCopiato = f
                    File.Copy(madre & f, FileDest & f, True)
                    FileCopiato = ""
                End If
                f = Dir()
            Loop
            Exit Function
Errore:
            If Err.Number > 0 Then
                ' Error 75 shows the file name and destination and then ends the whole process
                ' with End, so the caller never gets a result.
                If Err.Number = 75 Then
                    MsgBox(Resources2.StringTable.GetString2(1014786) & f & Resources2.StringTable.GetString2(1866) & Err.Description & Resources2.StringTable.GetString2(1294506) & FileDest & Resources2.StringTable.GetString2(1294706), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1294626))
                    End
                Else
                    ' Any other error is reported with the current name, source pattern and
                    ' destination. Because no Resume follows, the remaining matches are not
                    ' copied.
                    MsgBox(Err.Description & Resources2.StringTable.GetString2(1294932) & f & Resources2.StringTable.GetString2(1295002) & SourcePath & Resources2.StringTable.GetString2(1295020) & DestinationPath, MsgBoxStyle.Exclamation, Str(Err.Number))
                    CopyMatchingFiles = False
                End If
            Else
                Exit Function
            End If
            Exit Function
        End Function
    End Module
End Namespace
