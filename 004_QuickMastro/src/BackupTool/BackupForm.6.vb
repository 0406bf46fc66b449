' Builds or refreshes a zip backup of each folder in _pendingFiles, with an optional password.
' Each folder is scanned into _pendingJobs. When a readable earlier archive exists and
' IsInitialized is False, that archive is copied to a temp file and its entries are listed into
' _completedJobs. The scan is then compared on eight parallel ranges, or on one range for small
' scans, and only the files queued in the per-slot _jobQueues are added to the copy; otherwise a
' fresh archive is written. The finished temp archive replaces the final path and is copied to a
' dated subfolder and optionally to a second folder. Progress goes to _statusText and _targetPath,
' BgBackup cancellation is checked between files, and IsCompleted, IsPaused and IsFastMode report
' the outcome.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Checksum
Imports QuickMastro
Imports SessionState
Imports Data
Imports Resources2

Namespace BackupTool
Partial Friend Class BackupForm
    Inherits System.Windows.Forms.Form

#Region "UTILITIES - BACKUP DB"

#Region "MAIN BACKUP"
    ''' <summary>
    ''' Folders are handled in turn, and a missing folder or an error in the main steps ends the
    ''' whole run rather than skipping to the next folder; those paths set IsCompleted before
    ''' returning. Cancellation through BgBackup returns without setting it.
    ''' </summary>
    Private Async Function StartBackup() As Task
        ' Read once before the loop, so every archive created in the fresh-write branch gets this
        ' password; the read and update branches read txtPassword again.
        Dim ArchivePassword As String = txtPassword.Text.Trim

        For Each FolderName As String In _pendingFiles
            ' The upper-cased name is used in the scan path, the archive name and the status text
            ' alike.
            FolderName = FolderName.ToUpper
            _statusText = StringTable.GetString2(1355142) & FolderName.Replace(Chr(34), "")
            Dim RawTitle As String = _lastBackupName
            Dim DestinationFolder As String = _sourcePath

            ' A missing folder ends the whole backup, not only this folder, whichever button is
            ' pressed; Cancel also sets IsFastMode.
            If System.IO.Directory.Exists(PathSeparatorPrefix & FolderName) = False Then
                If MsgBox("ATTENZIONE! MANCA PUNTAMENTO: " & PathSeparatorPrefix & FolderName, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Verifica Backup") = MsgBoxResult.Cancel Then
                    IsFastMode = True
                End If
                IsCompleted = True
                Exit Function
            End If

            Dim BlankText As String = ""
            Dim WorkerCount As Integer = 8
            ' The archive folder is the last backup name with a StringTable fragment removed and
            ' one trailing backslash dropped, e.g. "D:\BKP\" becomes "D:\BKP", so the later "\"
            ' joins don't double it.
            Dim ArchiveTitle As String = RawTitle
            ArchiveTitle = Replace(ArchiveTitle, StringTable.GetString2(313896), "")
            If ArchiveTitle.EndsWith("\") Then
                ArchiveTitle = ArchiveTitle.Substring(0, ArchiveTitle.Length - 1)
            End If

            ' Double quotes in the folder name are replaced by _backupTitle to form the archive
            ' name's suffix.
            Dim FolderSuffix As String = FolderName.Replace(Chr(34), _backupTitle)
            Dim ArchivePath As String = Trim(ArchiveTitle) & StringTable.GetString2(1355258) & FolderSuffix
            Dim TargetFolderPath As String = PathSeparatorPrefix & FolderName & "\"
            Dim EscapedFolderName As String = FolderName.Replace(Chr(34), _selectedFolder & Chr(34))
            ' GetTempFileName creates an empty file to reserve a unique name; only that name with
            ' its extension changed is kept, so the reserved file is deleted right away.
            Dim TempFilePath As String = Path.GetTempFileName()
            Dim TempZipPath As String = Path.ChangeExtension(TempFilePath, StringTable.GetString2(1355280))
            File.Delete(TempFilePath)
            ' _selectedFolder is inserted before a StringTable fragment inside ArchivePath, so the
            ' archive that is read and the one that is finally written can be different files.
            Dim FinalArchivePath As String = ArchivePath.Replace(StringTable.GetString2(567072), _selectedFolder & StringTable.GetString2(567072))
            Dim ProcessedCount As Integer = 0

            Try
                EnsureDirectory(ArchiveTitle.Trim)
                EnsureDirectory(ArchiveTitle.Trim & StringTable.GetString2(1109154))
                ' Forward-slash form of the root prefix: source paths are rebuilt as BaseFolder
                ' plus each item's FileName, and entry names are those paths with BaseFolder
                ' stripped.
                Dim BaseFolder As String = PathSeparatorPrefix.Replace("\", "/")

                ' Runs 0 To WorkerCount, so nine slots, indexes 0 through 8, are cleared; the
                ' summary and update loops below walk the same nine.
                For WorkerIndex As Integer = 0 To WorkerCount
                    _jobCounts(WorkerIndex) = 0
                    _jobQueues(WorkerIndex) = New List(Of BackupEntry)
                Next

                ' Every branch below works from this fresh scan of the folder.
                _pendingJobs = Await ScanFilesAsync(PathSeparatorPrefix & FolderName & "\", PathSeparatorPrefix)

                If File.Exists(TempZipPath) = True Then
                    File.Delete(TempZipPath)
                End If

                Dim ArchiveExists As Boolean = False
                Dim StartTime As DateTime
                Dim EndTime As DateTime
                ' An existing archive is reused only when IsInitialized is False; otherwise, or
                ' when it is absent, ProcessedCount is the whole scan and the archive is rebuilt
                ' from scratch.
                If IO.File.Exists(ArchivePath) = True AndAlso IsInitialized = False Then
                    ArchiveExists = True

                    Try
                        ' Opening the archive with ZipFile reads its central directory, so a
                        ' damaged or unreadable archive lands in the Catch and turns the run into
                        ' a full rebuild.
                        Using ExistingZip As New ICSharpCode.SharpZipLib.Zip.ZipFile(File.OpenRead(ArchivePath))
                            ExistingZip.Close()
                        End Using
                    Catch OpenError As Exception
                        Dim OpenErrorMessage As String = OpenError.Message
                        ArchiveExists = False
                        ProcessedCount = _pendingJobs.Count
                    End Try
                Else
                    ProcessedCount = _pendingJobs.Count
                End If

                If ArchiveExists = True Then
                    _targetPath = "BACKUP ESISTENTE: " & ArchivePath
                    ' Updates go to a copy at the temp path, so the original stays intact until
                    ' the move at the end; the listing below still reads the original.
                    System.IO.File.Copy(ArchivePath, TempZipPath, True)
                    Await BatchRunner.DelayAsync(50)
                    _targetPath = "APERTURA ZIP"
                    StartTime = Now
                    ' Entry names are upper-cased and stripped of this ClientRegion-based folder
                    ' name before they are stored, and the entry size is kept in Version.
                    Dim BaseFolderName As String = AppState.ClientRegion.Replace(StringTable.GetString2(416556), "").Replace("\", "/")
                    Try
                        Using ZipReader As New ICSharpCode.SharpZipLib.Zip.ZipInputStream(File.OpenRead(ArchivePath))
                            If Me.txtPassword.Text.Trim <> "" Then
                                ZipReader.Password = Me.txtPassword.Text.Trim
                            End If
                            Dim CurrentEntry As ZipEntry = Nothing
                            While True
                                ' An error on one entry shows its name, or "L" when none was read,
                                ' and stops the listing; entries already added stay in
                                ' _completedJobs.
                                Try
                                    CurrentEntry = ZipReader.GetNextEntry()
                                    If CurrentEntry Is Nothing Then
                                        Exit While
                                    End If

                                    If (CurrentEntry.IsFile) Then
                                        Dim CurrentItem As New BackupEntry
                                        CurrentItem.FileName = CurrentEntry.Name.ToUpper.Trim.Replace(BaseFolderName, "")
                                        CurrentItem.BackupDate = CurrentEntry.DateTime
                                        CurrentItem.Version = CurrentEntry.Size
                                        _completedJobs.Add(CurrentItem)
                                    End If

                                Catch ReadError As Exception
                                    Dim CurrentEntryName As String
                                    If CurrentEntry IsNot Nothing Then
                                        CurrentEntryName = CurrentEntry.Name
                                    Else
                                        CurrentEntryName = "L"
                                    End If

                                    MsgBox(ReadError.Message & vbCrLf & "ZIP: " & ArchivePath, MsgBoxStyle.Critical, "BKP File: " & CurrentEntryName)
                                    Exit While
                                End Try
                            End While
                            ZipReader.Close()
                        End Using
                    Catch EntryReadError As Exception
                        MsgBox(EntryReadError.Message & StringTable.GetString2(1866) & ArchivePath, MsgBoxStyle.Critical, "APRI ZIP")
                    End Try

                    _targetPath = "CONTROLLO FILES"
                    ' With more than eight files, ChunkSize is the floor of Count / 8 and the last
                    ' range takes the rest: for 100 files, ChunkSize = 12 and LastChunkSize = 100
                    ' - 12 * 7 = 16, giving [0,12), [12,24) ... [84,100). With eight or fewer, a
                    ' single call covers all of them as slot 0.
                    Dim ChunkSize As Integer = _pendingJobs.Count
                    Dim LastChunkSize As Integer = 0
                    If _pendingJobs.Count > WorkerCount Then
                        ChunkSize = Math.Floor(_pendingJobs.Count / WorkerCount)
                        LastChunkSize = _pendingJobs.Count - (ChunkSize * (WorkerCount - 1))
                        Dim ChunkTasks As New List(Of Task)
                        For ChunkIndex As Integer = 0 To WorkerCount - 1
                            Dim start As Integer = ChunkIndex * ChunkSize
                            Dim [end] As Integer
                            If ChunkIndex = WorkerCount - 1 Then
                                [end] = start + LastChunkSize
                            Else
                                [end] = start + ChunkSize
                            End If
                            ' start, index and end are fresh locals on each pass, so every lambda
                            ' captures its own range and slot rather than the shared loop
                            ' variable.
                            Dim index As Integer = ChunkIndex

                            ChunkTasks.Add(Task.Run(Sub() CompareRange(start, index, [end])))

                        Next
                        ' WaitAll blocks until all eight ranges return, so the sums below see
                        ' finished results.
                        Task.WaitAll(ChunkTasks.ToArray())
                    Else
                        CompareRange(0, 0, _pendingJobs.Count)
                    End If

                    ' ProcessedCount is still 0 on this path, so after the loop it equals the
                    ' files queued across all nine slots, while TotalWritten sums the slot
                    ' counters; a mismatch is only reported.
                    Dim TotalWritten As Integer = 0
                    For SummaryIndex As Integer = 0 To WorkerCount
                        TotalWritten = TotalWritten + _jobCounts(SummaryIndex)
                        ProcessedCount = ProcessedCount + _jobQueues(SummaryIndex).Count
                    Next

                    If BgBackup.CancellationPending Then
                        Exit Function
                    End If

                    If ProcessedCount <> TotalWritten Then
                        MsgBox("CRITICA: VALORI DIVERSI! attuale: " & ProcessedCount.ToString & StringTable.GetString2(1866) & TotalWritten.ToString, MsgBoxStyle.Critical, "Verifica Backup")
                    End If

                    ' When every scanned file is queued (e.g. 40 of 40), the temp copy is dropped
                    ' and ArchiveExists is cleared, which sends control into the fresh-write
                    ' branch below instead of updating.
                    If ProcessedCount = _pendingJobs.Count AndAlso ProcessedCount > 0 Then
                        System.IO.File.Delete(TempZipPath)
                        ArchiveExists = False
                    End If

                    ' If nothing is queued, the untouched temp copy of the existing archive goes
                    ' on to the move step as it is.
                    If ProcessedCount > 0 And ArchiveExists = True Then

                        _targetPath = StringTable.GetString2(1355604) & ProcessedCount.ToString & StringTable.GetString2(1355626)

                        'ZIP
                        Dim UpdateCount As Integer = 0

                        Try
                            Dim AddedCount As Integer = 0
                            ' Changes made between BeginUpdate and CommitUpdate are held back and
                            ' written to the temp file only at CommitUpdate.
                            Using UpdateZip As ZipFile = New ZipFile(TempZipPath)
                                Dim UpdateCrc As Crc32 = New Crc32()

                                If Me.txtPassword.Text.Trim <> "" Then
                                    UpdateZip.Password = Me.txtPassword.Text.Trim
                                End If

                                UpdateZip.BeginUpdate()

                                For FolderIndex As Integer = 0 To WorkerCount
                                    If _jobQueues(FolderIndex).Count > 0 Then
                                        For Each CurrentFileItem In _jobQueues(FolderIndex)
                                            Dim CurrentSourcePath As String = BaseFolder & CurrentFileItem.FileName
                                            Dim CurrentEntryPath As String = CurrentSourcePath.Replace(BaseFolder, "")
                                            ' FindEntry ignores case here; a matching entry is
                                            ' deleted first so the Add below replaces it instead
                                            ' of adding a second entry of the same name.
                                            Dim ExistingEntryIndex = UpdateZip.FindEntry(CurrentEntryPath, True)
                                            If ExistingEntryIndex >= 0 Then 'rimuove entry se esistente
                                                UpdateZip.Delete(CurrentEntryPath)
                                                Console.WriteLine("ELIMINO BACKUP UGUALE DA ARCHIVIO " & CurrentEntryPath)
                                            End If
                                            Dim LastAddedEntry As New ZipEntry(CurrentEntryPath)
                                            LastAddedEntry.CompressionMethod = CompressionMethod.Deflated
                                            UpdateZip.Add(CurrentSourcePath, CurrentEntryPath)
                                            AddedCount += 1
                                            _targetPath = AddedCount.ToString & "/" & ProcessedCount.ToString & " " & CurrentFileItem.FileName
                                            ' On cancellation the pending changes are committed
                                            ' and the temp file is then deleted, so the final
                                            ' archive keeps its earlier content.
                                            If BgBackup.CancellationPending Then
                                                UpdateZip.CommitUpdate()
                                                UpdateZip.Close()
                                                File.Delete(TempZipPath)
                                                Exit Function
                                            End If
                                        Next
                                    End If
                                Next

                                _targetPath = "SALVATAGGIO ZIP"
                                UpdateZip.CommitUpdate()
                                UpdateZip.Close()
                            End Using
                        Catch UpdateError As Exception
                            ' A failed update removes the temp file, so the move step finds
                            ' nothing and the earlier final archive stays in place.
                            If File.Exists(TempZipPath) = True Then
                                File.Delete(TempZipPath)
                            End If
                            MsgBox(UpdateError.Message & StringTable.GetString2(1866) & TempZipPath, MsgBoxStyle.Critical, "AGGIORNAMENTO ZIP DATI")
                        End Try
                    End If
                    EndTime = Now
                End If

                ' Reached either when no usable archive existed or when the comparison above
                ' queued every file.
                If ArchiveExists = False And ProcessedCount > 0 Then

                    _targetPath = StringTable.GetString2(1355604) & _pendingJobs.Count.ToString & StringTable.GetString2(1355626)

                    'SE FLG NON CI SONO FILES DA ESTRARLI MA DA CREARLI
                    StartTime = Now

                    Try
                        If File.Exists(TempZipPath) Then
                            File.Delete(TempZipPath)
                            Await BatchRunner.DelayAsync(50)
                        End If
                        ' Each file is read fully into memory, so its size and CRC are known and
                        ' set on the entry before PutNextEntry writes the header.
                        Using ZipWriter As New ZipOutputStream(File.Create(TempZipPath))
                            Dim EntryCrc As Crc32 = New Crc32()
                            ZipWriter.SetLevel(5)
                            If ArchivePassword.Trim <> "" Then
                                ZipWriter.Password = ArchivePassword
                            End If

                            Dim WrittenCount As Integer = 0

                            For Each ArchiveItem In _pendingJobs
                                Dim ArchiveSourcePath As String = BaseFolder & ArchiveItem.FileName

                                Dim SourceFileInfo As New FileInfo(ArchiveSourcePath)
                                Dim FileBytes As Byte() = IO.File.ReadAllBytes(ArchiveSourcePath)
                                Dim OutputEntry As ZipEntry = New ZipEntry(ArchiveSourcePath.Replace(BaseFolder, ""))
                                OutputEntry.DateTime = SourceFileInfo.LastWriteTime
                                OutputEntry.Size = FileBytes.Length

                                Dim LowerFileName As String = ArchiveItem.FileName.ToLower
                                ' Names ending in any of thirteen StringTable suffixes, the first
                                ' of them the same extension given to the temp archive, are stored
                                ' without compression; all others are deflated.
                                If LowerFileName.EndsWith(StringTable.GetString2(1355280)) Or LowerFileName.EndsWith(StringTable.GetString2(352618)) Or LowerFileName.EndsWith(StringTable.GetString2(478570)) Or LowerFileName.EndsWith(StringTable.GetString2(1355840)) Or LowerFileName.EndsWith(StringTable.GetString2(477956)) Or LowerFileName.EndsWith(StringTable.GetString2(1355852)) Or LowerFileName.EndsWith(StringTable.GetString2(1355866)) Or LowerFileName.EndsWith(StringTable.GetString2(1355880)) Or LowerFileName.EndsWith(StringTable.GetString2(1355892)) Or LowerFileName.EndsWith(StringTable.GetString2(1355902)) Or LowerFileName.EndsWith(StringTable.GetString2(1355916)) Or LowerFileName.EndsWith(StringTable.GetString2(1355928)) Or LowerFileName.EndsWith(StringTable.GetString2(1355940)) Then
                                    OutputEntry.CompressionMethod = CompressionMethod.Stored
                                Else
                                    OutputEntry.CompressionMethod = CompressionMethod.Deflated
                                End If

                                EntryCrc.Reset()
                                EntryCrc.Update(FileBytes)
                                OutputEntry.Crc = EntryCrc.Value

                                ZipWriter.PutNextEntry(OutputEntry)
                                ZipWriter.Write(FileBytes, 0, FileBytes.Length)
                                WrittenCount += 1
                                _targetPath = WrittenCount.ToString & "/" & _pendingJobs.Count.ToString & " " & ArchiveItem.FileName

                                ' Cancelling closes the archive with the files written so far but
                                ' returns before the move, so this partial file never replaces the
                                ' final archive.
                                If BgBackup.CancellationPending Then
                                    ZipWriter.Finish()
                                    ZipWriter.Flush()
                                    ZipWriter.Close()
                                    Exit Function
                                End If
                            Next

                            ZipWriter.Finish()
                            ZipWriter.Flush()
                            ZipWriter.Close()
                        End Using
                    Catch WriteError As Exception
                        If File.Exists(TempZipPath) = True Then
                            File.Delete(TempZipPath)
                        End If
                        MsgBox(WriteError.Message, MsgBoxStyle.Critical, "CREAZIONE ZIP")
                    End Try
                    EndTime = Now
                End If

                ' The old final archive is deleted only when a new temp archive exists to take its
                ' place, so a failed build keeps the earlier one.
                If File.Exists(FinalArchivePath) AndAlso File.Exists(TempZipPath) Then
                    File.Delete(FinalArchivePath)
                    Await BatchRunner.DelayAsync(50)
                End If

                If File.Exists(TempZipPath) = True Then
                    File.Move(TempZipPath, FinalArchivePath)
                End If

                Await BatchRunner.DelayAsync(50)

                ' The dated copy goes in a subfolder of ArchiveTitle named year.month.day, each
                ' part formatted with a StringTable pattern; a copy made earlier the same day is
                ' overwritten.
                Dim DatedFolderName As String = ArchiveTitle & "\" & Now.Year.ToString(StringTable.GetString2(486)) & "." & Now.Month.ToString(StringTable.GetString2(498)) & "." & Now.Day.ToString(StringTable.GetString2(498))

                EnsureDirectory(DatedFolderName)

                Dim DatedCopyName As Object = DatedFolderName & "\" & System.IO.Path.GetFileName(FinalArchivePath)
                If File.Exists(FinalArchivePath) = True Then
                    System.IO.File.Copy(FinalArchivePath, DatedCopyName, True)
                    Await BatchRunner.DelayAsync(50)
                End If
                Dim Elapsed As TimeSpan = EndTime.Subtract(StartTime)
            Catch ProcessError As Exception
                IsPaused = True
                If MsgBox(ProcessError.Message, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, StringTable.GetString2(1355986)) = MsgBoxResult.Cancel Then
                    IsFastMode = True
                End If
                IsCompleted = True
                Exit Function
            End Try

            ' The second copy goes under _sourcePath, cleaned the same way as ArchiveTitle, and is
            ' skipped when the target path matches the final archive regardless of case, so a file
            ' is never copied onto itself.
            If Trim(DestinationFolder) <> "" AndAlso File.Exists(FinalArchivePath) Then
                Try
                    Dim TrimmedDestination As String = DestinationFolder.Replace(StringTable.GetString2(313896), "").Trim
                    If TrimmedDestination.EndsWith("\") Then
                        TrimmedDestination = TrimmedDestination.Substring(0, TrimmedDestination.Length - 1)
                    End If
                    EnsureDirectory(TrimmedDestination)
                    Dim DestinationArchivePath As String = TrimmedDestination & "\" & System.IO.Path.GetFileName(FinalArchivePath)
                    If DestinationArchivePath.ToLower <> FinalArchivePath.ToLower Then
                        System.IO.File.Copy(FinalArchivePath, DestinationArchivePath, True)
                    End If
                Catch CopyError As Exception
                    IsPaused = True
                    ' Cancel here stops the folder loop but still reaches IsCompleted below; OK
                    ' moves on to the next folder.
                    If MsgBox(CopyError.Message, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, StringTable.GetString2(1356022)) = MsgBoxResult.Cancel Then
                        IsFastMode = True
                        Exit For
                    End If
                End Try
            End If
        Next

        'END PROCESS
        IsCompleted = True
    End Function
#End Region

#End Region

End Class
End Namespace
