' Lets the user choose a report with or without a ledger number, validates that number, and runs
' the report through FlexReports.ReportForm. After OK passes validation, PrintReport hides this
' dialog, shows the report modally, disposes it and closes the dialog. ExitCode is the result the
' caller reads: Load sets it to 0, a run leaves it at 0, and cancelling sets it to 27.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms.Control
Imports Microsoft.VisualBasic.Compatibility

Namespace LedgerPrompt
Friend Class LedgerSelectionDialog
	Inherits System.Windows.Forms.Form

    Public ExitCode As Short
    Public UseAlternateTheme As Boolean = False
    ''' <summary>
    ''' Set only after a report has been shown, so FormClosing leaves ExitCode at 0 instead of
    ''' marking the close as a cancel.
    ''' </summary>
    Private reportPrinted As Boolean = False

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ExitCode = System.Windows.Forms.Keys.Escape
        Me.Close()
    End Sub

    Private Sub LedgerSelectionDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The header colour counts as dark at the 175 threshold, and then control text switches to
        ' white.
        If UseAlternateTheme = True Then
            ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.LayoutMode, SessionState.AppState.ItemCount, False)
            BackColor = SessionState.AppState.HeaderColor
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) = True Then ControlTheming.AppUtilities.AutoForeColorControls(Me, Color.White, SessionState.AppState.HeaderColor)
        Else
            Call ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If Me.optDettaglio(1).Checked = True Then
            ' Val turns non-numeric text into 0, so "abc" fails the 401 to 499 range just as "500"
            ' does, while "450" passes.
            If Trim(txtMastro.Text) = "" Or (Val(txtMastro.Text) < 401 Or Val(txtMastro.Text) > 499) Then
                QuickMastro.MsgBoxOverrides.MsgBox("Manca il numero dei Mastro o il dato è errato", MsgBoxStyle.Information, "Attenzione")
                Exit Sub
            End If
        End If
        PrintReport()
    End Sub
    Private Sub PrintReport()
        Dim report As FlexReports.ReportForm

        ExitCode = 0
        Me.Visible = System.Windows.Forms.CheckState.Unchecked
        If ExitCode = 0 Then
            report = New FlexReports.ReportForm
            ' Option 0 sets no GroupCode. The other option passes the trimmed ledger number that
            ' cmdOK_Click has already checked.
            If optDettaglio(0).Checked = True Then
                report.ReportType = ""
                report.ColumnPrefix = ""
            Else
                report.ReportType = ""
                report.GroupCode = Microsoft.VisualBasic.Trim(txtMastro.Text)
                report.ColumnPrefix = ""
            End If

            report.UseSecondDate = False
            If optDataDoc.Checked = True Then
                report.UseSecondDate = System.Windows.Forms.CheckState.Checked
            End If

            report.BuildReport()

            ' ShowDialog blocks until the report window closes, so the report is disposed only
            ' after use.
            report.ShowDialog()
            report.Close()
            report.Dispose()

        End If
        reportPrinted = True
        Me.Close()

    End Sub

    Private Sub LedgerSelectionDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = VB.Asc(e.KeyChar)
        If KeyAscii = 27 Then
            ExitCode = KeyAscii
            ' 27 is the Escape character. Clearing it to 0 marks the key handled so it goes no
            ' further.
            KeyAscii = 0
            Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub LedgerSelectionDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ExitCode = 0
        ' Starts at the lowest ledger number that cmdOK_Click accepts.
        txtMastro.Text = "401"
    End Sub

    Private Sub LedgerSelectionDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Select Case e.CloseReason
            Case CloseReason.UserClosing
                ' Closing without a report run counts as Escape, the same as cmdExit_Click.
                If Not reportPrinted Then ExitCode = System.Windows.Forms.Keys.Escape
        End Select
        e.Cancel = Cancel
    End Sub

End Class
End Namespace
