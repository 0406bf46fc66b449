' Button handlers on the main form open modal dialogs and then call ImportFiles to reload data.
' Several handlers first take the two characters at positions 9 and 10 of
' SessionState.AppState.CurrentDateTimeText and copy them into ClientNote and ArchiveKey when they
' differ, so that state is current before the next step runs. The constructor builds the form,
' applies theming and then starts a half-second refresh timer.
Imports QuickMastro

Namespace Associations
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents lblAssociazioni As System.Windows.Forms.Label
    Public WithEvents lblProfessionisti As System.Windows.Forms.Label
    Public WithEvents lblDitta As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public IsReady As Boolean = True
    Public IsDirty As Boolean = False
    Dim _canNavigate As Boolean = True
    Dim _lastIndex As Integer = 0
    Dim _lastCount As Integer = 0
    Dim _statusText As String = ""

    Public Sub New()
        MyBase.New()

        ' The timer exists before InitializeComponent but is only enabled at the end, so no tick
        ' can arrive before the controls are built.
        Me.RefreshTimer = New Timer()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Theming is applied after InitializeComponent because it works on the form's controls,
        ' which exist only from this point.
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        ControlTheming.AppUtilities.ApplyButtonTheme(Me, Nothing, Color.FromArgb(250, 250, 250), Nothing)
        AmountTools.AppHelpers.StyleStatusBar(StatusBarSelAzi)

        Me.RefreshTimer.Interval = 500
        Me.RefreshTimer.Enabled = True
    End Sub

    Private Sub SyncSelectedPeriod(ByVal cmdAgendaMultipla_Click As System.Object, ByVal e As System.EventArgs) Handles cmdAgendaMultipla.Click
        ' Mid is 1-based, so this compares characters 9 and 10 of the text with ClientNote and, on
        ' a change, sets ClientNote and ArchiveKey to the same two characters.
        If Mid(SessionState.AppState.CurrentDateTimeText, 9, 2) <> SessionState.AppState.ClientNote Then
            SessionState.AppState.ClientNote = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
        End If
        ImportFiles()
    End Sub

    Private Sub OpenDetailDialog(ByVal cmdCreaAzienda_Click As System.Object, ByVal e As System.EventArgs) Handles cmdCreaAzienda.Click
        ' The form stays hidden for as long as the modal options dialog is open and is shown again
        ' before the reload.
        Me.Visible = False
        Dim f111 As New VatDeclarationForms.VatOptionsForm
        f111.AccessCode = ("Impostazioni iniziali")
        f111.ShowDialog()
        Me.Visible = True
        ImportFiles()
    End Sub

    Private Sub HandleReportClick(ByVal cmdLAN_Click As System.Object, ByVal e As System.EventArgs) Handles cmdLAN.Click
        RunReport()
    End Sub

    Private Sub RunReport()
        Dim f82 As New DriveSelection.DriveSelectionForm
        Dim answer As DialogResult = f82.ShowDialog()
        f82.Close()
        ' A cancelled or closed dialog saved nothing, so there is nothing to restart for.
        If answer <> DialogResult.OK Then Exit Sub
        ' Only an OK result reaches this message and the application exit.
        MsgBox(("Operazione completata con successo! Riavvia il software per applicare le modifiche!"), MsgBoxStyle.Information, ("Conferma"))
        AmountTools.AppHelpers.ExitApplication(False, "")
    End Sub

    Private Sub EditData()
        Dim f117 As New DateEntry.DateEntryForm
        f117.mskData.Text = SessionState.AppState.CurrentDateTimeText
        f117.ShowDialog()
        f117.Close()
        ' The check runs after the date dialog closes, so any change made to CurrentDateTimeText
        ' there is reflected in ClientNote and ArchiveKey.
        If Mid(SessionState.AppState.CurrentDateTimeText, 9, 2) <> SessionState.AppState.ClientNote Then
            SessionState.AppState.ClientNote = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
        End If
        ' Order matters here: the keys are synced first, then expiry dates are recomputed, then
        ' the form is repainted and data is reloaded.
        Activation2.ActivationHelper.ComputeExpiryDates()
        Me.Refresh()
        ImportFiles()
    End Sub

    Private Sub HandleGridClick(ByVal cmdReports_Click As System.Object, ByVal e As System.EventArgs) Handles cmdReports.Click
        ShowFlexGrid()
    End Sub

    Private Sub ShowFlexGrid()
        If Mid(SessionState.AppState.CurrentDateTimeText, 9, 2) <> SessionState.AppState.ClientNote Then
            SessionState.AppState.ClientNote = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
        End If
        Dim v11_ As New CompaniesSummaryForms.ReportForm
        ' The grid's cell texts are copied into the report before it is shown, and the report is
        ' disposed once it closes.
        v11_.CollectCellTexts(FlexGrid)
        v11_.ShowDialog()
        v11_.Dispose()
    End Sub

    Private Sub RunDataUpdate(ByVal cmdRipristino_Click As System.Object, ByVal e As System.EventArgs) Handles cmdRipristino.Click
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(("* ATTENZIONE *" & vbCrLf & "Questa funzione ripristina una precedente versione dal server." & vbCrLf & "Continuare?")) Then
            Exit Sub
        End If
        ' When the timestamp file is missing on the server path, the handler ends without any
        ' message.
        If IO.File.Exists(ServerBackupPath & "BackupTimeStamp.txt") Then
            ' The timestamp path is stored in shared state before the extractor opens.
            SessionState.AppState.SpacerTwenty = (ServerBackupPath & "BackupTimeStamp.txt")
            Dim f86 As New ArchiveExtractor.MainForm
            f86.ShowDialog()
            Activation2.ActivationHelper.ComputeExpiryDates()
            ImportFiles()
        End If
    End Sub

End Class
End Namespace
