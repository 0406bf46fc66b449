Imports System.ComponentModel
Imports System.IO
Imports RalveTra

Namespace BackupTool
Partial Friend Class BackupForm
    Inherits Form

    Private Async Sub StartBackupAsync(Optional Incremental As Boolean = False)
        GroupBoxMain.Enabled = False
        ' Val yields 0 for non-numeric text. With ArchiveKey 2024 and 3 chosen years this gives
        ' 2024 - 2 = 2022. An empty selection gives ArchiveKey + 1.
        MaxProgress = CInt(Val(SessionState.AppState.ArchiveKey) - (Val(cmbUltimiAnni.Text) - 1))
        Try
            If IsFastMode Then
                GroupBoxMain.Enabled = True
                Exit Sub
            End If

            ' A second start is ignored while the current backup worker is still busy.
            If BgBackup() IsNot Nothing AndAlso BgBackup().IsBusy Then

            Else
                ' ScanFilesAsync filters files through ShouldKeepFile only when this flag is set.
                IsInitialized = Incremental
                Dim NewMainWorker As New BackgroundWorker() With {.WorkerReportsProgress = False, .WorkerSupportsCancellation = True}
                BgBackup = NewMainWorker
                Dim NewProgressWorker As New BackgroundWorker() With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
                BgWorkerProgBar = NewProgressWorker
                ' This must be reset before the progress worker starts, or its polling loop ends
                ' at once.
                IsCompleted = False
                _targetPath = "Inizializzazione dei dati..."
                FrameMain.Visible = False
                FrameProgressBar.Visible = True
                _lastBackupName = txtPathBackup.Text.Trim()
                _sourcePath = txtPathBackup2.Text.Trim()
                FrameProgressBar.Text = "Export in corso, attendere..."
                FrameProgressBar.Refresh()

                BgWorkerProgBar().RunWorkerAsync(10)
                BgBackup().RunWorkerAsync()
            End If
        Catch CaughtError As Exception
            BgWorkerProgBar().CancelAsync()
            BgBackup().CancelAsync()
            ' Cancel closes the form. OK leaves it open with the controls enabled again.
            If MsgBox(CaughtError.Message, vbCritical + vbOKCancel, "Qualcosa è andato storto") = vbCancel Then
                IsFastMode = True
                IsLoaded = True
                Me.Close()
            End If
            GroupBoxMain.Enabled = True
        End Try
    End Sub

    Private Async Sub AwaitSetupAsync(Sender As Object, Args As DoWorkEventArgs) Handles BgBackup.DoWork
        Await StartBackup()
    End Sub

#Disable Warning BC42105 ' La funzione non restituisce un valore in tutti i percorsi del codice. È certo che l'espressione Async possa avere valore Nothing?
#Disable Warning BC42106 ' La funzione è dichiarata 'Async', ma non contiene alcuna istruzione 'Await'. La funzione verrà eseguita in modo sincrono.
    Private Async Sub ReportProgressAsync(Sender As Object, Args As DoWorkEventArgs) Handles BgWorkerProgBar.DoWork
#Enable Warning BC42106 ' La funzione è dichiarata 'Async', ma non contiene alcuna istruzione 'Await'. La funzione verrà eseguita in modo sincrono.
#Enable Warning BC42105 ' La funzione non restituisce un valore in tutti i percorsi del codice. È certo che l'espressione Async possa avere valore Nothing?
        ' CancelAsync does not stop this loop, which polls once a second until IsCompleted is set.
        ' Errors from ReportProgress are ignored so polling continues.
        Do Until IsCompleted
            Try
                BgWorkerProgBar().ReportProgress(10)
            Catch CaughtError As Exception
            End Try
            Await Data.BatchRunner.DelayAsync(1000)
        Loop
    End Sub

#Disable Warning BC42105 ' La funzione non restituisce un valore in tutti i percorsi del codice. È certo che l'espressione Async possa avere valore Nothing?
#Disable Warning BC42106 ' La funzione è dichiarata 'Async', ma non contiene alcuna istruzione 'Await'. La funzione verrà eseguita in modo sincrono.
    Private Async Sub OnBackupCompletedAsync(Sender As Object, Args As RunWorkerCompletedEventArgs) Handles BgBackup.RunWorkerCompleted
#Enable Warning BC42106 ' La funzione è dichiarata 'Async', ma non contiene alcuna istruzione 'Await'. La funzione verrà eseguita in modo sincrono.
#Enable Warning BC42105 ' La funzione non restituisce un valore in tutti i percorsi del codice. È certo che l'espressione Async possa avere valore Nothing?
        FrameProgressBar.Visible = False
        FrameMain.Visible = True
        Me.Refresh()
        BgWorkerProgBar().CancelAsync()
        BgBackup().CancelAsync()
        ' The success message and closing happen only in this state. Otherwise the main frame is
        ' just shown again.
        If IsBusy = True And IsPaused = False Then
            MsgBox("Cloud Backup terminato correttamente in",
                   vbOKOnly + vbInformation, "Backup")
            GroupBoxMain.Enabled = True

            IsLoaded = True
            Me.Close()
        End If
    End Sub

    Private Async Sub OnProgressChangedAsync(Sender As Object, Args As ProgressChangedEventArgs) Handles BgWorkerProgBar.ProgressChanged
        ' The percentage is ignored. Only the shared text fields are copied to the controls.
        lblProgressText.Text = _targetPath
        FrameProgressBar.Text = _statusText
    End Sub

#Disable Warning BC42105 ' La funzione non restituisce un valore in tutti i percorsi del codice. È certo che l'espressione Async possa avere valore Nothing?
    Public Shared Async Function ScanFilesAsync(RootPath As String, BasePath As String) As Task(Of List(Of BackupEntry))
#Enable Warning BC42105 ' La funzione non restituisce un valore in tutti i percorsi del codice. È certo che l'espressione Async possa avere valore Nothing?
        Dim Files As New List(Of BackupEntry)
        ' An explicit stack walks the tree depth-first without recursion. Subfolders are visited
        ' in reverse listing order.
        Dim Folders As New Stack(Of String)
        Folders.Push(RootPath)
        While Folders.Count > 0
            Dim CurrentFolder = Folders.Pop()
            ' If one folder fails, the message is shown and the rest of that folder, including its
            ' subfolders, is skipped.
            Try
                For Each FilePath As String In System.IO.Directory.GetFiles(CurrentFolder, "*.*")
                    Dim _fileinfo = New FileInfo(FilePath)
                    Dim ShouldInclude As Boolean = True
                    If IsInitialized Then
                        ShouldInclude = ShouldKeepFile(CurrentFolder, FilePath)
                    End If
                    If ShouldInclude Then
                        Dim Entry As New BackupEntry
                        ' Every occurrence of BasePath is removed. For example,
                        ' "C:\Data\Sub\a.txt" with BasePath "C:\Data" becomes "/SUB/A.TXT".
                        Entry.FileName = FilePath.Replace(BasePath, "").Replace("\", "/").ToUpper.Trim()
                        Entry.BackupDate = _fileinfo.LastWriteTime
                        ' CInt throws OverflowException for files of 2 GiB or more, which lands in
                        ' the Catch below.
                        Entry.Version = CInt(_fileinfo.Length)
                        Entry.Note = "file"
                        Files.Add(Entry)
                    End If
                Next
                For Each SubFolder As String In Directory.GetDirectories(CurrentFolder)
                    Dim FolderEntry As New BackupEntry
                    FolderEntry.FileName = SubFolder.Replace(BasePath, "").Replace("\", "/").ToUpper.Trim()
                    FolderEntry.Note = "directory"
                    Folders.Push(SubFolder)
                Next
            Catch CaughtError As Exception
                MsgBox(CaughtError.Message, vbCritical, "Attenzione")
            End Try
        End While
        Return Files
    End Function
End Class
End Namespace
