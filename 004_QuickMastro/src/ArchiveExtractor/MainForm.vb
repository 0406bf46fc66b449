' Restores one company's data folder from a ZIP backup. The constructor fills the company list
' from the subfolders of ClientCode & ClientRegion, and the year list. cmdSeleziona reads a chosen
' ZIP and takes the company name from the first entry path that holds a "_P\" folder. cmdRestore
' and btnRipristinoAnno check that name against the selected company and then call
' AvviaRipristino, which may empty the destination and starts two BackgroundWorkers: bgRestore
' runs AvviaEstrazione → GestisciCartella, which scans the existing files, filters the entries
' through DeveEstrarre and copies them in parallel. bgWorkerProgBar polls m_done to refresh the
' progress labels, and its completion handler restores the layout and reports the result using the
' shared counters and flags.
Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib.Zip
Imports QuickMastro.MsgBoxOverrides
Imports SessionState

Namespace ArchiveExtractor
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays True unless the user confirms closing during a restore in FormClosing; the completion
    ''' handler shows its final message only while it is True.
    ''' </summary>
    Dim vbUserCancelBackup As Boolean = True
    ''' <summary>
    ''' Set before every programmatic Close so that FormClosing skips its "still running"
    ''' confirmation.
    ''' </summary>
    Dim vbUserDoneClose As Boolean = False

    ''' <summary>
    ''' Recreated by AvviaRipristino for each run; its DoWork runs the whole extraction.
    ''' </summary>
    Private WithEvents bgRestore As System.ComponentModel.BackgroundWorker

    Dim m_errors As List(Of String)
    Private dest_dir As String = ""
    ''' <summary>
    ''' Reset by both restore buttons. It is set when the user cancels after an error in
    ''' AvviaRipristino, which makes later calls exit early and makes the completion handler report
    ''' failure.
    ''' </summary>
    Dim vbUserRestoreCancel As Boolean = False
    ''' <summary>
    ''' Set by any entry that fails to copy; the completion handler then reports m_filecopyerror
    ''' anomalies and closes the form instead of reporting success.
    ''' </summary>
    Dim vbFatalError As Boolean = False

    ''' <summary>
    ''' Runs only a polling loop that drives the progress labels until m_done becomes True.
    ''' </summary>
    Private WithEvents bgWorkerProgBar As ComponentModel.BackgroundWorker

    ''' <summary>
    ''' sDescrBck and sCurrPath are written by worker threads and shown on the UI thread by
    ''' bgWorkerProgBar_ProgressChanged.
    ''' </summary>
    Dim sDescrBck As String = ""
    Dim sCurrPath As String = ""
    ''' <summary>
    ''' False while a restore is running. GestisciCartella sets it True at the end, which stops the
    ''' polling loop and so raises the completion handler.
    ''' </summary>
    Dim m_done As Boolean = True
    Dim m_formHeight As Integer = 0
    ''' <summary>
    ''' Used as a tick counter by bgWorkerProgBar_ProgressChanged, not as an error count.
    ''' </summary>
    Dim m_errcount As Long = 0
    Dim m_currentazienda As String = ""
    Dim m_filecopyerror As Integer = 0
    ''' <summary>
    ''' Year prefix handed to DeveEstrarre by GestisciCartella: empty for a full restore, and the
    ''' year digits for a restore started by btnRipristinoAnno.
    ''' </summary>
    Dim m_idxAnnozero As String = ""
    ''' <summary>
    ''' These are Shared, so every instance of the form sees the same lists. m_listaFile holds the
    ''' files found on disk by ScanFolderAsync, and m_contaFiltrati counts the entries that
    ''' DeveEstrarre accepted because they matched one of those files.
    ''' </summary>
    Private Shared m_zipinfo As List(Of ArchiveEntryInfo)
    Private Shared m_listaFile As New List(Of ArchiveEntryInfo)
    Private Shared m_listaSelezionati As New List(Of ArchiveEntryInfo)
    Private Shared m_contaFiltrati As Integer
    ''' <summary>
    ''' Number of files fully written by GestisciCartella, shown in the success message.
    ''' </summary>
    Dim m_filecopyOK As Integer = 0
    Dim m_progressForm As ProgressDialogs.ProgressForm

    ''' <summary>
    ''' One file or folder found by ScanFolderAsync. FullPath is relative to the scan base, uses
    ''' backslashes and is upper-cased. EntryKind is "File" for files.
    ''' </summary>
    Public Class ArchiveEntryInfo
        Public FullPath As String = ""
        Public FileName As String = ""
        Public Note As String = ""
        Public Size As Integer = 0
        Public LastModified As Date = #1/1/2001#
        Public EntryKind As String = ""
    End Class

    ''' <summary>
    ''' Builds the form, sizes it to the main panel and fills both combo boxes. Any exception while
    ''' doing so shows a message and closes the form.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        'Colora il form
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        Me.Text = "Ripristina Backup " & NameSWHouse & " " & SWVersion
        FrameSel.Text = "Seleziona il File BackUP .ZIP"
        ' AvviaRipristino saves this height and the completion handler restores it after the
        ' progress layout.
        Me.Height = PanelMain.Top + PanelMain.Height + 40

        Try

            Me.cmbListaAziende.Items.Clear()
            ' The loop keeps overwriting indice, so the last folder whose upper-cased name
            ' contains this text becomes the selection.
            Dim nomeAzienda As String = AppState.SpacerTwenty.Replace(_path_sep, "").ToUpper()
            Dim indice As Integer = -1
            ' Each folder is listed with the root path removed: a folder at root + "DITTA1_P"
            ' appears as "DITTA1_P". That is the same form the restore buttons compare against the
            ' ZIP's company name.
            For Each folder As String In IO.Directory.GetDirectories(AppState.ClientCode & AppState.ClientRegion, "*")
                Dim folderview As String = folder.Replace(AppState.ClientCode & AppState.ClientRegion, "").Trim()
                Me.cmbListaAziende.Items.Add(folderview)
                If folderview.ToUpper.Contains(nomeAzienda) Then
                    indice = cmbListaAziende.Items.Count - 1
                End If
            Next
            If indice >= 0 Then
                Me.cmbListaAziende.SelectedIndex = indice
            End If
            Me.cmbAnnoContabile.Items.Clear()
            Dim annocorr As Integer = Now.Year
            Dim annominimo As Integer = Now.Year - 10
            ' Lists eleven years, from the current year down to ten years back. Index 0, the
            ' current year, is preselected.
            For i = annocorr To annominimo Step -1
                Me.cmbAnnoContabile.Items.Add(i.ToString("0") & "-contabile")
            Next
            Me.cmbAnnoContabile.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, NameSWHouse)
            Me.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Takes the chosen ZIP and derives the company name from its entries. It selects that company
    ''' in the list, or adds it, and shows the destination group. A ZIP without a "_P\" folder
    ''' clears the choice.
    ''' </summary>
    Private Sub cmdSeleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        OpenZipDialog.Filter = "File di BACKUP|*.zip"
        OpenZipDialog.ShowDialog(Me)
        txtFileZip.Text = Trim(OpenZipDialog.FileName)

        If txtFileZip.Text <> "" AndAlso IO.File.Exists(txtFileZip.Text) Then

            Dim indice As Integer = -1
            Dim nomeAzienda As String = ""
            Dim file_zip_source As String = txtFileZip.Text.Trim
            ' Root path removed from every entry name so that the company folder becomes the
            ' leading segment.
            Dim rootexttract As String = AppState.ClientRegion.Replace(_Path_UNO_UP, "").Replace(_path_sep, "\")
            Dim normalzip As Boolean = False
            Try

                Using zip As ZipFile = New ZipFile(file_zip_source, Nothing)

                    If txtPassword.Text.Trim() <> "" Then
                        zip.Password = txtPassword.Text.Trim()
                    End If
                    For Each entry As ICSharpCode.SharpZipLib.Zip.ZipEntry In zip
                        ' Worked example: entry "DITTA1_P/DATI/F.DBF" becomes
                        ' "DITTA1_P\DATI\F.DBF". "_P\" is found at 6, so the path is cut to its
                        ' first 9 characters, "DITTA1_P\". An entry that starts with "_P\" (index
                        ' 0) is not cut.
                        Dim filefullpath As String = entry.Name.Replace("/", "\").Replace(rootexttract, "").ToUpper

                        Dim idx_p = filefullpath.IndexOf("_P\")
                        If idx_p > 0 Then
                            filefullpath = filefullpath.Substring(0, idx_p + 3)
                            normalzip = True
                        End If

                        Dim idx_bar = filefullpath.IndexOf("_P\")
                        Dim idx_sbar = filefullpath.IndexOf("\")
                        ' Drops the folder segments before the "_P\" folder. "BK\DITTA1_P\" has
                        ' its first "\" at 2, before "_P\" at 8, so it becomes "DITTA1_P\". Now
                        ' "\" is at 8 and "_P\" at 6, so the loop stops. With no "_P\" (index -1),
                        ' the loop does not run.
                        While (idx_sbar >= 0) And (idx_sbar < idx_bar)
                            filefullpath = filefullpath.Substring(idx_sbar + 1)
                            idx_bar = filefullpath.IndexOf("_P\")
                            idx_sbar = filefullpath.IndexOf("\")
                        End While

                        ' The first entry that yields a non-empty name ends the scan, so only that
                        ' entry decides whether the ZIP is accepted as a backup.
                        nomeAzienda = filefullpath.Replace("\", "").ToUpper.Trim
                        If nomeAzienda <> "" Then
                            Exit For
                        End If

                    Next
                    If normalzip = False Then
                        MsgBox("Il file selezionato non è un backup valido per le geastioni 'UNO'" & vbCrLf & "Selezionare un'altro File.", MsgBoxStyle.Exclamation, NameSWHouse)
                        cmbListaAziende.Items.Clear()
                        GB_DESTINAZIONE.Visible = False
                        MsgBox("Selezionare il NOME dell'azienda in cui inizializzare i parametri del programma, successivamente premere il bottone 'RIPRISTINO'", MsgBoxStyle.Information, NameSWHouse)
                        txtFileZip.Text = ""
                        Return

                    End If

                End Using

            Catch ex As Exception
                ' A wrong password or a damaged file only shows this message. Execution then goes
                ' on to the selection step below with whatever name was found before the error.
                MsgBox(ex.Message + vbCrLf + "File compresso con password errato o file corrotto, selezionare un'altro File.", MsgBoxStyle.Critical, NameSWHouse)
            End Try


            ' Prefers an existing item that starts with the derived name. Otherwise the name is
            ' added as a new destination and selected.
            For i As Integer = 0 To cmbListaAziende.Items.Count - 1
                If cmbListaAziende.Items(i).ToString.StartsWith(nomeAzienda) Then
                    indice = i
                    Exit For
                End If
            Next
            If indice < 0 Then
                cmbListaAziende.Items.Add(nomeAzienda)
                cmbListaAziende.SelectedIndex = cmbListaAziende.Items.Count - 1
            Else
                cmbListaAziende.SelectedIndex = indice
            End If

            GB_DESTINAZIONE.Visible = True
        Else
            cmbListaAziende.Items.Clear()
            GB_DESTINAZIONE.Visible = False
            MsgBox("Selezionare il NOME dell'azienda in cui inizializzare i parametri del programma, successivamente premere il bottone 'RIPRISTINO'", MsgBoxStyle.Information, NameSWHouse)
            txtFileZip.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Passes each typed character through the Asc/Chr round trip and discards NUL characters.
    ''' </summary>
    Private Sub KeyPressHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim x As Short = Asc(e.KeyChar)
        e.KeyChar = Chr(x)
        If x = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Makes sure the ClientCode &amp; ProductName folder exists before the form is used.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sPath As String = AppState.ClientCode & AppState.ProductName
        If Not System.IO.Directory.Exists(sPath) Then
            System.IO.Directory.CreateDirectory(Trim(sPath))
        End If
    End Sub
    ''' <summary>
    ''' The flag set here keeps FormClosing from asking for confirmation.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        vbUserDoneClose = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Splits a name such as "DITTA1_P_12345678901234" into "DITTA1_P" and "12345678901234". The
    ''' greedy first group takes everything before an underscore that is followed by 14 digits. The
    ''' pattern is not anchored, so characters after the digits are allowed.
    ''' </summary>
    Public Function TryParseZipName(filepath As String, ByRef azienda As String, ByRef dataCreaz As String) As Boolean

        Dim filename As String = IO.Path.GetFileNameWithoutExtension(filepath)
        Dim pattern As String = "(.*)_(\d{14})"
        Dim match As Match = Regex.Match(filename, pattern)

        If match.Success Then
            azienda = match.Groups(1).Value
            dataCreaz = match.Groups(2).Value
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' ScanFolderAsync contains no Await and completes before it returns, so GestisciCartella runs
    ''' through on this worker thread.
    ''' </summary>
    Private Sub bgRestore_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgRestore.DoWork
        AvviaEstrazione()
    End Sub

    Private Sub ScriviErrore(testo As String)
        ' Invoke moves the append onto the UI thread and waits for it, because this is called from
        ' the Parallel.ForEach threads.
        RTB_Errors.Invoke(Sub() RTB_Errors.AppendText(testo & Environment.NewLine))
    End Sub

    ''' <summary>
    ''' Decides whether a ZIP entry is written. prefisso is the year prefix for a year restore, or
    ''' empty for a full restore. It is called once per entry from the parallel loop, so it also
    ''' runs on worker threads.
    ''' </summary>
    Private Function DeveEstrarre(entry As IO.Compression.ZipArchiveEntry, prefisso As String) As Boolean
        ' The first commit holds this routine's markers as empty texts (lost), and Contains("") and
        ' EndsWith("") are true for every name: an empty marker names no entry, so its tests refuse none.
        If "" <> "" AndAlso entry.Name.ToUpper().Contains("") Then
            Return False
        Else
            ' Index of a file already on disk whose upper-cased path contains the entry's file
            ' name. The entry name itself is not upper-cased, so the match depends on the name's
            ' case in the archive.
            Dim indice As Integer = m_listaFile.FindIndex(Function(x) x.FullPath.ToUpper().Contains(entry.Name))
            If "" <> "" AndAlso entry.FullName.Contains("") Then
                Return False
            Else
                If chkEscludeAllegati.Checked AndAlso "" <> "" AndAlso entry.FullName.Contains("") Then
                    Return False
                Else
                    ' The year rules below apply only when a prefix is given.
                    If prefisso <> "" Then
                        ' The entry's folder, found by removing the file name: "DITTA1_P/F24.DBF"
                        ' gives "DITTA1_P\".
                        Dim cartella As String = entry.FullName.Replace("/", "\").Replace(entry.Name, "")
                        If "" <> "" AndAlso entry.FullName.Contains("") AndAlso (Not entry.Name.Contains(prefisso & "") Or Not entry.Name.StartsWith(prefisso & "")) Then
                            Return False
                        End If
                        ' A file lying directly in the company "_P\" folder must contain the year
                        ' prefix. With "24", "F24.DBF" is kept and "F23.DBF" is refused.
                        If ("" <> "" AndAlso cartella.ToUpper().EndsWith("")) Or cartella.ToUpper().EndsWith("_P\") Then
                            If Not entry.Name.Contains(prefisso & "") Then Return False
                        End If
                        If "" <> "" AndAlso (cartella.ToUpper().EndsWith("") Or cartella.ToUpper().EndsWith("")) Then
                            If Not entry.Name.StartsWith(prefisso) Then Return False
                        End If
                        If "" <> "" AndAlso (cartella.ToUpper().EndsWith("") Or cartella.ToUpper().EndsWith("")) Then
                            If Not entry.Name.Contains(prefisso & "") Then Return False
                        End If
                        If "" <> "" AndAlso (cartella.ToUpper().EndsWith("") Or cartella.ToUpper().EndsWith("")) Then
                            If Not entry.Name.StartsWith(prefisso & "") Then Return False
                        End If
                        If "" <> "" AndAlso (cartella.ToUpper().EndsWith("") Or cartella.ToUpper().EndsWith("")) Then
                            If Not entry.Name.Contains(prefisso & "") Then Return False
                        Else
                            If "" <> "" AndAlso cartella.ToUpper().Contains("") Then
                                If Not cartella.ToUpper().Contains("" & prefisso) Then Return False
                            End If
                        End If
                        If "" <> "" AndAlso (cartella.ToUpper().EndsWith("") Or cartella.ToUpper().EndsWith("")) Then
                            If Not entry.Name.Contains(prefisso & "") Then Return False
                        Else
                            If "" <> "" AndAlso cartella.ToUpper().Contains("") Then
                                If Not cartella.ToUpper().Contains("" & prefisso) Then Return False
                            End If
                        End If
                        If "" <> "" AndAlso (cartella.ToUpper().EndsWith("") Or cartella.ToUpper().EndsWith("")) Then
                            If Not entry.Name.Contains(prefisso & "") Then Return False
                        Else
                            If "" <> "" AndAlso cartella.ToUpper().Contains("") Then
                                If Not cartella.ToUpper().Contains("" & prefisso) Then Return False
                            End If
                        End If
                    End If
                    If chkEscludiCespiti.Checked Then
                        If "" <> "" AndAlso (entry.FullName.Contains("") Or entry.FullName.Contains("")) Then Return False
                    End If
                    If Not (chkForzaRipresaCT.Checked And prefisso <> "") Then
                        If chkEscludereCT.Checked Or prefisso <> "" Then
                            If "" <> "" AndAlso (entry.FullName.Contains("") Or entry.FullName.Contains("")) Then Return False
                        End If
                    End If
                    ' An entry that matches a file on disk is counted in m_contaFiltrati when it
                    ' is accepted. An entry with no match is accepted without being counted.
                    If indice >= 0 Then
                        Dim cmd As Boolean = False
                        If "" <> "" AndAlso (entry.Name.ToUpper().EndsWith("") Or entry.Name.ToUpper().EndsWith("") Or entry.Name.ToUpper().EndsWith("")) Then
                            cmd = True
                        End If
                        If chkEscludiXML.Checked AndAlso cmd Then
                            Return False
                        Else
                            m_contaFiltrati += 1
                            Return True
                        End If
                    Else
                        Return True
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Full restore. It clears the year prefix and the CT override, checks that the ZIP's company
    ''' equals the selected one, asks for confirmation and starts the restore in the mode that may
    ''' empty the destination.
    ''' </summary>
    Private Async Sub cmdRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestore.Click

        Dim nomeAziendaZip As String = ""
        If cmbListaAziende.Text.Trim = "" Then
            MsgBox("Selezionare il NOME dell'azienda in cui inizializzare i parametri del programma, successivamente premere il bottone 'RIPRISTINO'", MsgBoxStyle.Exclamation, NameSWHouse)
            Return
        End If
        Me.chkForzaRipresaCT.Checked = False
        m_idxAnnozero = ""
        vbUserRestoreCancel = False
        m_done = False
        If txtFileZip.Text <> "" AndAlso IO.File.Exists(txtFileZip.Text) Then
            Dim file_zip_source As String = txtFileZip.Text.Trim
            Dim rootexttract As String = AppState.ClientRegion.Replace(_Path_UNO_UP, "").Replace(_path_sep, "\")
            Try

                Using zip As ZipFile = New ZipFile(file_zip_source, Nothing)

                    If txtPassword.Text.Trim() <> "" Then
                        zip.Password = txtPassword.Text.Trim()
                    End If
                    For Each entry As ICSharpCode.SharpZipLib.Zip.ZipEntry In zip
                        Dim nomeAzienda As String = ""

                        If rootexttract = "" Then
                            nomeAzienda = entry.Name.Replace("/", "\").ToUpper
                        Else
                            nomeAzienda = entry.Name.Replace("/", "\").Replace(rootexttract, "").ToUpper
                        End If
                        ' Cuts the name after its "_P\" folder, as in cmdSeleziona, but keeps any
                        ' leading folders. nomeAziendaZip is taken from the first entry only, with
                        ' its backslashes removed.
                        Dim idx_p = nomeAzienda.IndexOf("_P\")
                        If idx_p > 0 Then
                            nomeAzienda = nomeAzienda.Substring(0, idx_p + 3)
                        End If

                        If nomeAziendaZip = "" Then
                            nomeAziendaZip = nomeAzienda.Replace("\", "").ToUpper()
                        End If

                        If nomeAziendaZip.ToUpper.Contains("_P\") Then
                            Exit For
                        End If
                    Next

                End Using

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End Try

        Else
            MsgBox("Selezionare il NOME dell'azienda in cui inizializzare i parametri del programma, successivamente premere il bottone 'RIPRISTINO'", MsgBoxStyle.Information, NameSWHouse)
            Return
        End If

        ' Exact, case-sensitive comparison with the combo text. A first entry "ditta1_P/..." gives
        ' "DITTA1_P", which matches the item "DITTA1_P".
        If nomeAziendaZip <> cmbListaAziende.Text Then
            MsgBox("Il file .ZIP che hai selezionato appartiene ad una azienda differente rispetto a quella selezionata: " & nomeAziendaZip, MsgBoxStyle.Exclamation, NameSWHouse)
            Return
        End If
        If MsgBox("Attenzione! L'operazione non può essere fermata (fino al completamento), in caso di azzeramento del sistema bisogna fare un nuovo restore, inizializzati con 'START RIPRISTINO'" & vbCrLf &
                  "Confermi la riapertura e l'eventuale sovrascrittura dei dati della ditta " & nomeAziendaZip, MsgBoxStyle.YesNo + MsgBoxStyle.Question, NameSWHouse) = MsgBoxResult.Yes Then
            ' "IUER002" enables the deletion of the destination folder in AvviaRipristino.
            ' btnRipristinoAnno passes nothing, so a year restore keeps the existing files.
            AvviaRipristino("IUER002")
        End If

    End Sub
    ''' <summary>
    ''' Prepares the progress layout, may empty the destination and starts both workers. If the file
    ''' name encodes a company and a date, the user must confirm first, and in that case the
    ''' destination is never deleted.
    ''' </summary>
    Private Async Sub AvviaRipristino(Optional inputUser As String = "")
        Dim datiDaNomeFile As Boolean = False
        Dim aziendaZip As String
        Dim dataZip As String
        Dim messaggio As String

        ' A file name that matches TryParseZipName also sets datiDaNomeFile, which later blocks
        ' the deletion of the destination folder.
        If TryParseZipName(txtFileZip.Text, aziendaZip, dataZip) Then
            datiDaNomeFile = True
            messaggio = vbCrLf & "Azienda in base ai dati contenuti nel nome file: " & aziendaZip & vbCrLf &
                "Data creazione ZIP: " & dataZip
            If inputUser = "IUER002" Then
                messaggio = messaggio & vbCrLf & "Azienda in base ai dati contenuti della cartella contenuta nel file .ZIP: " & vbCrLf &
                "Data creazione ZIP: " & dataZip
            End If
            If MsgBox(messaggio, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, NameSWHouse) = MsgBoxResult.Cancel Then
                Return
            End If
        End If
        ' Restored by the completion handler, or by the Cancel branch below.
        Me.m_formHeight = Me.Height
        Try

            If Me.vbUserRestoreCancel = True Then
                Exit Sub
            End If

            m_currentazienda = cmbListaAziende.Text.Trim
            ' A new run starts only when no restore worker is busy. Assigning new workers to the
            ' WithEvents fields moves the Handles subscriptions onto the new instances.
            If Me.bgRestore Is Nothing OrElse bgRestore.IsBusy = False Then
                Me.bgRestore = New System.ComponentModel.BackgroundWorker With {
                    .WorkerReportsProgress = True,
                    .WorkerSupportsCancellation = True
                }
                Me.bgWorkerProgBar = New System.ComponentModel.BackgroundWorker With {
                    .WorkerReportsProgress = True,
                    .WorkerSupportsCancellation = True
                }
                Me.m_done = False
                Me.Enabled = False
                Me.sCurrPath = "Iniziando la procedura di RIPRISTINO"
                ' The main panel is hidden, and the progress frame and the error box are stacked
                ' in a form resized to fit them.
                Me.PanelMain.Visible = False
                Me.Height = Me.FrameProgressBar.Height + 80
                Call Me.Refresh()
                Me.FrameProgressBar.Top = Me.Height / 2 - Me.FrameProgressBar.Height + 13
                Me.FrameProgressBar.Visible = True
                Me.RTB_Errors.Top = Me.FrameProgressBar.Top + Me.FrameProgressBar.Height + 20
                Me.Height = Me.RTB_Errors.Top + Me.RTB_Errors.Height + 50
                Me.RTB_Errors.Visible = True
                dest_dir = AppState.ClientCode & AppState.ClientRegion & m_currentazienda

                Me.sDescrBck = "Creazione BACKUP SOFTWARE UNO WIN in ditta " & m_currentazienda.Replace("_P\", "")
                '*** Cancella tutto il contenuto nella cartella destinazione
                If inputUser = "IUER002" Then
                    ' The whole company folder is deleted recursively only in "IUER002" mode, when
                    ' all three exclusion boxes are clear and the file name gave no data. Every
                    ' file then comes from the ZIP.
                    Dim sPath As String = AppState.ClientCode & AppState.ClientRegion & m_currentazienda
                    If chkEscludiCespiti.Checked = False AndAlso IO.Directory.Exists(sPath) Then
                        If chkEscludeAllegati.Checked = False Then
                            If chkEscludereCT.Checked = False Then
                                Me.RTB_Errors.Text &= "Svuoto la cartella: " & vbCrLf
                                Me.RTB_Errors.Refresh()
                                Me.Refresh()

                                If datiDaNomeFile = False Then
                                    IO.Directory.Delete(sPath, True)
                                End If
                                Me.RTB_Errors.Text = ""
                            End If
                        End If
                    End If
                End If

                ' The polling worker is started before the restore so that progress is shown from
                ' the first entry on.
                Me.bgWorkerProgBar.RunWorkerAsync(10)
                Me.bgRestore.RunWorkerAsync()

            End If

        Catch ex As Exception
            ' On Cancel, both workers are asked to stop, the height is restored and later restore
            ' attempts exit early.
            If MsgBox(ex.Message, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, NameSWHouse) = MsgBoxResult.Cancel Then
                Me.bgWorkerProgBar.CancelAsync()
                Me.bgRestore.CancelAsync()
                Me.Height = m_formHeight
                Call Me.Refresh()
                Me.vbUserRestoreCancel = True
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Reports a tick every 100 ms until m_done becomes True. ReportProgress raises ProgressChanged
    ''' on the UI thread, where the labels can be updated.
    ''' </summary>
    Private Async Sub bgWorkerProgBar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerProgBar.DoWork

        While Me.m_done = False
            Me.bgWorkerProgBar.ReportProgress(10)
            System.Threading.Thread.Sleep(100)
        End While
    End Sub
    ''' <summary>
    ''' Trace: the first tick finds 0 and only raises the counter to 1. Every later tick finds 1,
    ''' resets it, refreshes both labels and raises it to 1 again, so the labels follow sCurrPath
    ''' every 100 ms. The value carries over to the next run.
    ''' </summary>
    Private Async Sub bgWorkerProgBar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerProgBar.ProgressChanged
        If Me.m_errcount > 0 Then
            Me.m_errcount = 0
            Me.lblProgressText.Text = Me.sCurrPath
            Me.FrameProgressBar.Text = Me.sDescrBck
            Me.FrameProgressBar.Refresh()
            Me.lblProgressText.Refresh()
        End If
        Me.m_errcount += 1
    End Sub
    ''' <summary>
    ''' Runs once polling stops. It restores the normal layout and then reports: copy anomalies take
    ''' precedence; otherwise, unless the user closed the form, it reports failure if the restore
    ''' was cancelled and success with the copied file count if not.
    ''' </summary>
    Private Async Sub bgWorkerProgBar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerProgBar.RunWorkerCompleted
        Me.FrameProgressBar.Visible = False
        Me.Height = Me.m_formHeight
        Call Me.Refresh()
        Me.PanelMain.Visible = True

        Me.RTB_Errors.Visible = False
        Me.Enabled = True

        Me.bgRestore.CancelAsync()
        If Me.vbFatalError = True Then
            MsgBox("Si sono verificate " & Me.m_filecopyerror.ToString & " anomalie durante la copia dei file, procedura terminata prematuramente!", MsgBoxStyle.Exclamation, NameSWHouse)
            Me.vbUserDoneClose = True
            Me.Close()
        Else

            If Me.vbUserCancelBackup = True Then
                If Me.vbUserRestoreCancel = True Then
                    MsgBox("Processo di ESTRAZIONE FILES FALLITO" & vbCrLf & "chiamare l'assistenza SW", MsgBoxStyle.Information, NameSWHouse)
                    Me.vbUserDoneClose = True
                    Me.Close()
                Else
                    MsgBox("La procedura automatica di RIPRISTINO del programma si è conclusa con successo. " & vbCrLf & "Reinseriti in totale NR. " & Me.m_filecopyOK.ToString("0") & " files.", MsgBoxStyle.Information, NameSWHouse)
                    Me.vbUserDoneClose = True
                    Me.Close()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Walks dirPath depth-first with an explicit stack instead of recursion and returns a record
    ''' for each file. A missing dirPath is created, so a new company yields an empty list.
    ''' </summary>
    Public Shared Async Function ScanFolderAsync(dirPath As String, basePatch As String) As Task(Of List(Of ArchiveEntryInfo))
        '*** Piccola routine che restituisce una lista di oggetti 
        '*** contenenti i dati dei file di ogni cartella e sottocartella

        Dim risultato As New List(Of ArchiveEntryInfo)

        ' Utilizza una pila per tenere traccia delle cartelle da esaminare
        Dim cartelleDaEsaminare As New Stack(Of String)

        ' Inserisci la cartella principale nella pila
        cartelleDaEsaminare.Push(dirPath)

        If Not IO.Directory.Exists(dirPath) Then
            IO.Directory.CreateDirectory(dirPath)
        End If

        While cartelleDaEsaminare.Count > 0

            ' Prendi la prossima cartella dalla pila e rimuovila
            Dim corrente As String = cartelleDaEsaminare.Pop

            ' An exception in one folder abandons the rest of that folder. Records already added
            ' are kept, and the walk goes on with the folders still on the stack.
            Try

                ' Ottieni i file nella cartella corrente
                Dim files() As String = IO.Directory.GetFiles(corrente, "*")

                For Each file As String In files

                    Dim fileinfo As New IO.FileInfo(file)
                    ' basePatch is removed from the path and _path_sep becomes "\", so FullPath
                    ' matches the relative, upper-cased form that DeveEstrarre searches.
                    Dim zipfolder As New ArchiveEntryInfo With {
                            .FileName = fileinfo.Name.ToUpper.Trim,
                            .FullPath = file.Replace(basePatch, "").Replace(_path_sep, "\").ToUpper.Trim,
                            .LastModified = fileinfo.LastWriteTime,
                            .Size = fileinfo.Length,
                            .EntryKind = "File"
                        }
                    risultato.Add(zipfolder)

                Next

                ' Ottieni le sottocartelle nella cartella corrente
                Dim subFolders() As String = IO.Directory.GetDirectories(corrente)

                ' Aggiungi le sottocartelle alla pila per esaminarle più tardi
                For Each subFolder As String In subFolders
                    Dim zipfolder As New ArchiveEntryInfo With {
                            .FullPath = subFolder.Replace(basePatch, "").Replace(_path_sep, "\").ToUpper.Trim,
                            .EntryKind = ""
                        }
                    cartelleDaEsaminare.Push(subFolder)
                Next

            Catch ex As Exception
            End Try

        End While

        Return risultato

    End Function
    ''' <summary>
    ''' The destination root is ClientCode &amp; ClientRegion with backslash separators. Entry paths
    ''' are later joined to it.
    ''' </summary>
    Private Async Function AvviaEstrazione() As Task
        Dim percorsoDestinazione As String = (AppState.ClientCode & AppState.ClientRegion).Replace(_path_sep, "\")
        Dim fileZip As String = txtFileZip.Text.Trim()
        Await GestisciCartella(fileZip, percorsoDestinazione)
    End Function
    ''' <summary>
    ''' Extracts the archive. It first records the company's existing files, then filters each entry
    ''' through DeveEstrarre and writes the accepted ones in parallel. At the end it signals
    ''' completion through m_done.
    ''' </summary>
    Private Async Function GestisciCartella(fileZip As String, percorsoDestinazione As String) As Task

        Me.sCurrPath = "Estraggo il backup dello StorageCenter...."

        ' Must run before the filter, because DeveEstrarre looks entries up in m_listaFile.
        m_listaFile = Await ScanFolderAsync(AppState.PathSeparatorPrefix & m_currentazienda & _path_sep, AppState.PathSeparatorPrefix)
        Me.sCurrPath = "Ripristinando i dati delle aziende..."
        Dim pbopt As New ParallelOptions() With {.MaxDegreeOfParallelism = Environment.ProcessorCount}

        ' System.IO.Compression lists the entries and their names, while SharpZipLib reads the
        ' contents and applies the password. The index from archive.Entries is used directly in
        ' zip, so both readers must list the entries in the same order.
        Using archive As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(fileZip), zip As ZipFile = New ZipFile(fileZip, Nothing)

            ' Entries are read through zip, which takes the password of a protected backup.
            If txtPassword.Text.Trim() <> "" Then
                zip.Password = txtPassword.Text.Trim()
            End If
            ' m_idxAnnozero is empty for a full restore and holds the year digits for a year
            ' restore.
            Dim filtro As Func(Of IO.Compression.ZipArchiveEntry, Boolean) = Function(x) DeveEstrarre(x, m_idxAnnozero)
            Dim rootZip As String = AppState.ClientRegion.Replace(_Path_UNO_UP, "")
            Dim rootZipSep As String = rootZip.Replace(_path_sep, "\")
            Dim ultimaCartella As String = ""

            Parallel.ForEach(archive.Entries, pbopt, Sub(entry As IO.Compression.ZipArchiveEntry)
                                                         If filtro(entry) Then
                                                             Dim percorso As String = ""
                                                             ' The root path is removed both as written and in
                                                             ' its backslash form, so the entry path becomes
                                                             ' relative to the company root.
                                                             If rootZip = "" Then
                                                                 percorso = entry.FullName
                                                             Else
                                                                 percorso = entry.FullName.Replace(rootZip, "")
                                                             End If
                                                             If rootZipSep <> "" Then
                                                                 percorso = percorso.Replace(rootZipSep, "")
                                                             End If
                                                             ' Path.Combine returns percorso unchanged when it is
                                                             ' rooted. The containment check below catches that
                                                             ' case too.
                                                             Dim destinazione As String = IO.Path.Combine(percorsoDestinazione, percorso)
                                                             ' Written from several threads at once, so the label
                                                             ' shows whichever path was set last.
                                                             Me.sCurrPath = destinazione
                                                             Try
                                                                 ' Each copy holds a slot of AppState.CopySemaphore.
                                                                 ' The Finally releases it even when the copy fails.
                                                                 AppState.CopySemaphore.WaitOne()
                                                                 ' An entry that resolves outside the destination,
                                                                 ' such as "..\F.DBF", is refused here and recorded
                                                                 ' as an error.
                                                                 If Not PercorsoInCartella(destinazione, percorsoDestinazione) Then
                                                                     Throw New IO.IOException("Percorso non valido nell'archivio: " & entry.FullName)
                                                                 End If
                                                                 Dim cartella As String = IO.Path.GetDirectoryName(destinazione)
                                                                 ' ultimaCartella only avoids repeated Exists checks
                                                                 ' for consecutive files in the same folder.
                                                                 ' CreateDirectory also creates any missing parents.
                                                                 If ultimaCartella = "" Or ultimaCartella <> cartella Then
                                                                     ultimaCartella = cartella
                                                                     If Not IO.Directory.Exists(cartella) Then
                                                                         IO.Directory.CreateDirectory(cartella)
                                                                     End If
                                                                 End If
                                                                 Using stream As IO.Stream = zip.GetInputStream(archive.Entries.IndexOf(entry))
                                                                     ' File.Create overwrites an existing file, so
                                                                     ' restored files replace those on disk.
                                                                     Using fs As IO.FileStream = IO.File.Create(destinazione)
                                                                         stream.CopyTo(fs)
                                                                     End Using
                                                                     Me.m_filecopyOK += 1
                                                                 End Using
                                                             Catch ex As Exception
                                                                 ' A failing entry is logged and counted, so the end
                                                                 ' reports the anomalies. The loop carries on with the
                                                                 ' other entries, and m_filecopyOK counts only files
                                                                 ' that were fully copied.
                                                                 ScriviErrore(ex.Message)
                                                                 Me.m_filecopyerror += 1
                                                                 Me.vbFatalError = True
                                                             Finally
                                                                 AppState.CopySemaphore.Release()
                                                             End Try
                                                         End If
                                                     End Sub)

        End Using

        ' Ending the polling loop raises the completion handler, which shows the outcome.
        Me.m_done = True
        Me.Enabled = True

    End Function
    ''' <summary>
    ''' Sequential variant that builds its own year prefix and copies the accepted entries one at a
    ''' time, inside the destination only. m_filecopyOK is increased before the copy, so it counts
    ''' accepted entries, and an exception stops the whole loop.
    ''' </summary>
    Private Async Function EstraiFiles(fileZip As String, percorsoDestinazione As String) As Task
        Dim prefisso As String = ""
        ' Padding with ten spaces keeps Substring(2, 2) in range for short text. Empty text gives
        ' "  " and Val gives 0, so no prefix is set. Digits "09" give 9, and the prefix becomes
        ' "9".
        Dim anno As Integer = CInt(Val((cmbAnnoContabile.Text & Space(10)).Substring(2, 2)))
        If anno > 0 Then
            prefisso = anno.ToString("0") & ""
        End If
        Using archive As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(fileZip), zip As ZipFile = New ZipFile(fileZip, Nothing)
            If txtPassword.Text.Trim() <> "" Then
                zip.Password = txtPassword.Text.Trim()
            End If
            For Each entry As IO.Compression.ZipArchiveEntry In archive.Entries
                Dim destinazione As String = IO.Path.Combine(percorsoDestinazione, entry.FullName)
                If DeveEstrarre(entry, prefisso) AndAlso PercorsoInCartella(destinazione, percorsoDestinazione) Then
                    Me.m_filecopyOK += 1
                    Using stream As IO.Stream = zip.GetInputStream(archive.Entries.IndexOf(entry))
                        Using fs As IO.FileStream = IO.File.Create(destinazione)
                            stream.CopyTo(fs)
                        End Using
                    End Using
                End If
            Next
        End Using
        Me.m_done = True
        Me.Enabled = True
    End Function
    ''' <summary>
    ''' Both paths are resolved with GetFullPath, and a trailing separator is added to the base so
    ''' "C:\DATI" does not accept "C:\DATIX\F". "C:\DATI\..\X\F" resolves to "C:\X\F" and is
    ''' rejected. An empty base means the current directory, and the comparison ignores case.
    ''' </summary>
    Private Shared Function PercorsoInCartella(percorso As String, cartellaBase As String) As Boolean
        Dim baseCompleta As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(cartellaBase), ".", cartellaBase))
        If Not baseCompleta.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then
            baseCompleta &= IO.Path.DirectorySeparatorChar
        End If
        Dim completo As String = IO.Path.GetFullPath(percorso)
        Return completo.StartsWith(baseCompleta, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' The Boolean results are converted to the String result type, so callers receive "True" or
    ''' "False".
    ''' </summary>
    Private Async Function ContieneMarcatore(nomeFile As String) As Task(Of String)
        If nomeFile.ToUpper().Trim().Contains("") Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Only a close started by the user while vbUserDoneClose is False asks for confirmation. "Yes"
    ''' clears vbUserCancelBackup, so the completion handler shows no outcome message. "No" keeps
    ''' the form open.
    ''' </summary>
    Private Sub rprtFileCopyBackup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim UnloadMode As CloseReason = e.CloseReason

        If UnloadMode = CloseReason.UserClosing And Me.vbUserDoneClose = False Then
            If MsgBox("La procedura di RIPRISTINO preso dati è ancora in esecuzione. Desideri chiuderla?" & vbCrLf &
                  "In caso di interruzione rischi di compromettere i dati.", MsgBoxStyle.YesNo + MsgBoxStyle.Question, NameSWHouse) = MsgBoxResult.Yes Then
                vbUserCancelBackup = False
                If Not Me.bgRestore Is Nothing Then
                    Me.bgRestore.CancelAsync()
                    Application.DoEvents()
                    Me.bgWorkerProgBar.CancelAsync()
                    Application.DoEvents()
                End If
                MsgBox("La procedura di Ripristino preso dati è stata interrotta." & vbCrLf, MsgBoxStyle.Information, NameSWHouse)
                e.Cancel = False
                Exit Sub
            Else
                e.Cancel = True
                Exit Sub
            End If


        End If


    End Sub

    ''' <summary>
    ''' Year restore. It forces the CT exclusion, sets the year prefix from the selected year and
    ''' runs the same company check as cmdRestore. It then starts AvviaRipristino without "IUER002",
    ''' so existing files are not deleted first.
    ''' </summary>
    Private Sub btnRipristinoAnno_Click(sender As Object, e As EventArgs) Handles btnRipristinoAnno.Click
        Me.chkEscludereCT.Checked = True

        Dim nomeAziendaDest = ""
        If cmbListaAziende.Text.Trim = "" Then
            MsgBox("Selezionare il NOME dell'azienda in cui inizializzare i parametri del programma, successivamente premere il bottone 'RIPRISTINO'", MsgBoxStyle.Exclamation, NameSWHouse)
            Return
        End If
        m_idxAnnozero = ""
        ' Same parsing as in EstraiFiles: characters 3 and 4 of the year text, read with Val, so
        ' an empty selection gives 0 and no prefix.
        Dim anno As Integer = CInt(Val((cmbAnnoContabile.Text & Space(10)).Substring(2, 2)))
        If anno > 0 Then
            m_idxAnnozero = anno.ToString("0")
        End If
        vbUserRestoreCancel = False
        m_done = False

        If txtFileZip.Text <> "" AndAlso IO.File.Exists(txtFileZip.Text) Then
            Dim file_zip_source As String = txtFileZip.Text.Trim
            Dim rootexttract As String = AppState.ClientRegion.Replace(_Path_UNO_UP, "").Replace(_path_sep, "\")
            Try

                Using zip As ZipFile = New ZipFile(file_zip_source, Nothing)

                    If txtPassword.Text.Trim() <> "" Then
                        zip.Password = txtPassword.Text.Trim()
                    End If
                    For Each entry As ICSharpCode.SharpZipLib.Zip.ZipEntry In zip
                        Dim nomeAzienda As String = entry.Name.Replace("/", "\").Replace(rootexttract, "").ToUpper

                        Dim idx_p = nomeAzienda.IndexOf("_P\")
                        If idx_p > 0 Then
                            nomeAzienda = nomeAzienda.Substring(0, idx_p + 3)
                        End If

                        If nomeAziendaDest = "" Then
                            nomeAziendaDest = nomeAzienda.Replace("\", "").ToUpper()
                        End If

                        If nomeAziendaDest.ToUpper.Contains("_P\") Then
                            Exit For
                        End If

                    Next

                End Using

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End Try
        Else
            MsgBox("Selezionare il NOME dell'azienda in cui inizializzare i parametri del programma, successivamente premere il bottone 'RIPRISTINO'", MsgBoxStyle.Information, NameSWHouse)
            Return
        End If
        If nomeAziendaDest <> cmbListaAziende.Text Then
            MsgBox("Il file .ZIP che hai selezionato appartiene ad una azienda differente rispetto a quella selezionata: " & nomeAziendaDest, MsgBoxStyle.Exclamation, NameSWHouse)
            Return
        End If
        If MsgBox("Attenzione! L'operazione non può essere fermata (fino al completamento), in caso di azzeramento del sistema bisogna fare un nuovo restore, inizializzati con 'START RIPRISTINO'" & vbCrLf &
                  "Confermi la riapertura e l'eventuale sovrascrittura dei dati della ditta " & nomeAziendaDest, MsgBoxStyle.YesNo + MsgBoxStyle.Question, NameSWHouse) = MsgBoxResult.Yes Then
            AvviaRipristino()
        End If


    End Sub
End Class
End Namespace
