' Lets the user choose a primary and an optional secondary backup folder, saves both through
' UpdateRecordValues, and starts backups of the matching directories. The constructor and
' BackupAndHide both load the stored paths through LoadPaths before any backup runs. BackupAndHide
' also clears IsBusy and then clicks the global backup button. ScanBackupDirectories prepares the
' destination folders, collects the matching directory names into _pendingFiles and passes them to
' StartBackupAsync. Closing before IsLoaded is set needs confirmation, which also requests
' cancellation of both background workers.
Imports RalveTra
Imports SessionState

Namespace BackupTool
Partial Friend Class BackupForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FolderDialog As FolderBrowserDialog
    Public WithEvents btnBackupSingolo As Button
    Public WithEvents lblProgressText As Label
    Public WithEvents cmdExit As Button
    Public WithEvents txtPassword As TextBox
    Public WithEvents btnBckVeloce As Button


#Region " codice per gestibilita' FORM "


    ''' <summary>
    ''' Starts True and the constructor sets it True again; only BackupAndHide and a confirmed close
    ''' set it False.
    ''' </summary>
    Public IsBusy As Boolean = True
    Private _selectedFolder As String = ""
    Public IsFastMode As Boolean = False
    Public IsPaused As Boolean = False
    Private _lastBackupName As String = ""
    Private _sourcePath As String = ""
    Private _statusText As String = Resources2.StringTable.GetString2(1051578)
    Private _targetPath As String = ""
    Public IsCompleted As Boolean = False
    Private _backupTitle As String = Resources2.StringTable.GetString2(567072)
    Friend WithEvents MyBgWorker As New System.ComponentModel.BackgroundWorker
    Public IsLoaded As Boolean = False


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        IsBusy = True
        LoadPaths()

        txtSiglaAzienda.Text = AppState.SpacerTwenty
        ' Both captions come from AppState.SpacerTwenty with one resource substring removed, so
        ' they stay in step with the company code box.
        btnBackupSingolo.Text = "oppure solo: " & txtSiglaAzienda.Text.Replace(Resources2.StringTable.GetString2(425228), "")
        RadioSoloUna.Text = txtSiglaAzienda.Text.Replace(Resources2.StringTable.GetString2(425228), "")
        RadioSoloUna.Text = RadioSoloUna.Text & " " & AppState.PaddedSpacer

        ' The combo box must already hold at least five items, or setting this index throws.
        cmbUltimiAnni.SelectedIndex = 4
    End Sub

    Public Sub BackupAndHide()

        ' Cleared before the click below, so the global backup handler sees IsBusy as False.
        IsBusy = False

        LoadPaths()

        cmdBckGlobale.PerformClick()

        If Me.Visible Then
            Me.Hide()
        End If

    End Sub


#End Region


#Region "Init form"

    Private Sub LoadPaths()
        ' With Resume Next in the handler, an error shows its message and execution continues at
        ' the next statement, so the text boxes are still filled.
        On Error GoTo ERR_FRM

        Dim mM2 As String = ""
        Dim mDef2 As String = ""

        FindRecordByCode(mM2, mDef2)

        mM2 = Trim(mM2)
        mDef2 = Trim(mDef2)

        ' An empty or missing stored folder is replaced by ClientCode joined to ProductName,
        ' created if needed, and saved back with the unchanged secondary path.
        If (mM2 = "") OrElse (Not IO.Directory.Exists(mM2)) Then
            mM2 = AppState.ClientCode & AppState.ProductName

            If Not IO.Directory.Exists(mM2) Then MkDir(mM2)

            UpdateRecordValues(mM2, mDef2)
        End If

        txtPathBackup.Text = mM2
        txtPathBackup2.Text = mDef2

        Exit Sub
ERR_FRM:

        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        Resume Next

    End Sub

    Private Overloads Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Starts from the incoming flag, so a close that is already cancelled stays cancelled.
        Dim Cancel As Boolean = e.Cancel
        Dim CloseReason As CloseReason = e.CloseReason

        If Not IsLoaded Then
            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1109346), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                IsBusy = False
                BgBackup?.CancelAsync()
                Application.DoEvents()
                BgWorkerProgBar?.CancelAsync()
                Application.DoEvents()
                Application.DoEvents()
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(54382), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                ' After confirmation the original flag is restored, so the close goes ahead unless
                ' something else cancelled it.
                e.Cancel = Cancel
                Exit Sub
            End If
            ' Answering No keeps the form open.
            Cancel = True
        End If

        e.Cancel = Cancel

    End Sub
    Private Sub FormKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAsc As Short = CShort(Asc(e.KeyChar))
        e.KeyChar = Chr(KeyAsc)
        ' A null character is marked handled and never reaches the controls.
        If KeyAsc = 0 Then e.Handled = True
    End Sub
#End Region
#Region "cerco gli script "


    Private Sub ScanBackupDirectories(ByVal Optional Come_default As Boolean = False, ByVal Optional u_anno As String = "")
        Dim a_Path As String = txtPathBackup.Text


        If u_anno <> "" Then
            ' The folder name holds the first archive key of the span, then the current key, each
            ' after the same resource prefix; for example, ArchiveKey "10" and u_anno "3" give (10
            ' - 3) + 1 = 8, then 10.
            _selectedFolder = Resources2.StringTable.GetString2(1308) & ((Val(AppState.ArchiveKey) - Val(u_anno)) + 1).ToString & Resources2.StringTable.GetString2(1308) & AppState.ArchiveKey

        Else
            _selectedFolder = ""

        End If

        Try
            ' Removes every "#data#" placeholder, then drops at most one trailing backslash or
            ' '#', so a path ending in two backslashes keeps one.
            a_Path = Replace(a_Path, "#data#", "", 1, -1, CompareMethod.Binary).Trim
            If a_Path.EndsWith("\") Or a_Path.EndsWith("#") Then

                a_Path = a_Path.Substring(0, a_Path.Length - 1)
            End If
            If Not IO.Directory.Exists(a_Path) Then

                IO.Directory.CreateDirectory(a_Path)

            End If

            ' A failure in this block only shows a message; the directory scan below still runs.
            Dim BackupPath As String = a_Path & "\" & "BackupAutomatici"
            If Not IO.Directory.Exists(BackupPath) Then
                IO.Directory.CreateDirectory(BackupPath)
            End If

        Catch ex As Exception
            MsgBoxOverrides.MsgBox(ex.Message & " " & a_Path, MsgBoxStyle.Critical, "ERRORE -   ")
        End Try

        _pendingFiles = New List(Of String)()

        ' Without the single-company option the pattern comes from resources; with it, the company
        ' code without its trailing backslash is used as the exact pattern.
        Dim FaD As String = Resources2.StringTable.GetString2(1109194)
        Dim locationD As String = AppState.PathSeparatorPrefix

        If RadioSoloUna.Checked Then
            FaD = txtSiglaAzienda.Text
            If FaD.EndsWith("\") Then
                FaD = FaD.Substring(0, FaD.Length - 1)
            End If
        End If

        Try

            ' GetDirectories returns full paths; FileInfo.Name keeps only the last segment, which
            ' is what gets queued.
            For Each dirPath As String In IO.Directory.GetDirectories(locationD, FaD)

                Dim dirInfo As New System.IO.FileInfo(dirPath)

                _pendingFiles.Add(dirInfo.Name.Trim)

            Next

            ' Nothing starts when no directory matched.
            If _pendingFiles.Count > 0 Then
                StartBackupAsync(Come_default)
            End If

        Catch ex As Exception
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "ERRORE -   ")

        End Try

    End Sub

#End Region

    Private Sub ResetSecondaryPath(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmpty.Click
        On Error Resume Next


        txtPathBackup2.Text = ""
        ' The cleared secondary path is saved at once, together with the current primary one.
        UpdateRecordValues(txtPathBackup.Text, txtPathBackup2.Text)


    End Sub

    Private Sub BrowsePrimaryPath(sender As Object, e As EventArgs) Handles cmdPathBackup.Click
        On Error Resume Next

        FolderDialog.Description = "Selezionare il path del backup..."
        FolderDialog.SelectedPath = txtPathBackup.Text
        ' The dialog result is ignored; on Cancel, SelectedPath still holds the prefilled text, so
        ' the box keeps its trimmed value.
        FolderDialog.ShowDialog(Me)

        Dim n As String = FolderDialog.SelectedPath.Trim

        If n <> "" Then
            txtPathBackup.Text = n
        End If
        ' An invalid choice is replaced by the default folder before it is saved.
        ValidatePrimaryPath()
        UpdateRecordValues(txtPathBackup.Text, txtPathBackup2.Text)
    End Sub

    Private Sub ValidatePrimaryPath()
        On Error Resume Next

        ' Dir returns an empty string when the text does not name an existing directory.
        If Dir(txtPathBackup.Text, FileAttribute.Directory) = "" Then
            MsgBoxOverrides.MsgBox("Verifica directory backup--->" & txtPathBackup.Text, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            txtPathBackup.Text = AppState.ClientCode & AppState.ProductName
        End If
    End Sub

    Private Sub ValidateSecondaryPath()
        On Error Resume Next

        If Dir(txtPathBackup2.Text, FileAttribute.Directory) = "" Then

            MsgBoxOverrides.MsgBox("Verifica directory backup--->" & txtPathBackup2.Text, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            ' The secondary folder is optional, so an invalid one is cleared rather than replaced
            ' with a default.
            txtPathBackup2.Text = ""

        End If
    End Sub

    Private Sub BrowseSecondaryPath(sender As Object, e As EventArgs) Handles cmdPathBackup2.Click
        On Error Resume Next

        FolderDialog.Description = "Selezionare il path del backup..."
        FolderDialog.SelectedPath = txtPathBackup2.Text
        FolderDialog.ShowDialog(Me)

        Dim n As String = FolderDialog.SelectedPath.Trim

        If n <> "" Then
            txtPathBackup2.Text = n
        End If
        ValidateSecondaryPath()
        UpdateRecordValues(txtPathBackup.Text, txtPathBackup2.Text)

    End Sub

End Class
End Namespace
