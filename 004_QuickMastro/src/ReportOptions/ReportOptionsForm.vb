' Collects report filter, sort and ownership choices in a modal-style dialog and exposes them
' through public fields for the caller to read after it closes. Load presets cancel and default
' values, OK overwrites them from the option buttons, and Exit or Esc leave ExitCode at 27. Shown
' positions the form and applies header colors when UseThemeColors is set.
Option Strict Off
Option Explicit On
Namespace ReportOptions
Friend Class ReportOptionsForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' 27 means the dialog was cancelled, and 0 means OK was pressed; callers should check it
    ''' before trusting the other fields.
    ''' </summary>
    Public ExitCode As Short
    Public ClientType As String
    Public OrderType As String
    Public OwnershipType As String
    ''' <summary>
    ''' Set this before showing the form, because Shown reads it once to choose themed placement or
    ''' placement at 0,0.
    ''' </summary>
    Public UseThemeColors As Boolean = False

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ExitCode = 27
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        'uscita
        '0 solo veicoli in uscita
        'altrimenti solo veicoli usciti
        If optCliForni(0).Checked = True Then
            ' The text is a filter condition on MAG: either one of three codes or only 'USC'.
            ClientType = "MAG IN ('OFF','GDS','GGV')"
        Else
            ClientType = "MAG='USC'"
        End If
        'ordinamento
        '0 partita iva
        '1 denominazione
        '2 telefono
        If optOrdina(0).Checked = True Then OrderType = "partita_iva"
        If optOrdina(1).Checked = True Then OrderType = "ID_Vehicle"
        If optOrdina(2).Checked = True Then OrderType = "telefono1"
        'privati
        If optPrivati.Checked = True Then OwnershipType = " - Soli Privati"
        If optTutti.Checked = True Then OwnershipType = " - Tutti"
        If optPIVA.Checked = True Then OwnershipType = " - Solo Aziende"
        ExitCode = 0
        Me.Close()
    End Sub

    Private Sub Ordina_Form_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Select Case KeyAscii
            Case 27
                ' Esc reports the same 27 as the Exit button, and zeroing KeyAscii marks the key
                ' as handled below.
                ExitCode = KeyAscii
                KeyAscii = 0
                Me.Close()

            Case Else

        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' These defaults mean that closing by any other route still reports a cancel.
        ExitCode = 27
        ClientType = "MAG IN ('OFF','GDS','GGV')"
        OrderType = "ID_Vehicle"

    End Sub

    Private Sub ReportOptionsForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.UseThemeColors Then
            ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.FORM_ALL_ANAGRAFICHE, SessionState.AppState.ItemCount, False)

            Me.BackColor = SessionState.AppState.HeaderColor
            ' Controls get white text only when the header color is judged dark; otherwise they
            ' keep their designer colors.
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
                ControlTheming.AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, SessionState.AppState.HeaderColor)
            End If
        Else
            'non so da dove arrivo posiziono a 0,0
            ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub

End Class
End Namespace
