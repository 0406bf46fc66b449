' Shows four numbered options and returns the user's pick through public fields. On Load, when
' EnableRefresh is set, the option matching SessionState.AppState.RetentionDays is checked;
' SelectOption checks one and stores its number there. OK copies the checked option's number (1 to
' 4) into SelectedValue and sets LastButt to 0, while Exit or Escape set LastButt to 27. On Shown
' the form is positioned and, with ThemeEnabled, recoloured from the shared header colour.
Namespace Registration
Friend Class RegistrationDialog
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' 27 is the Escape key code and marks cancel; it is the default, so a form closed any other
    ''' way also reads as cancelled.
    ''' </summary>
    Public LastButt As Short = 27
    Public SelectedValue As String = ""
    Public EnableRefresh As Boolean = True
    Public ThemeEnabled As Boolean = False

    Public Sub New()
        InitializeComponent()
        _OptionRegistro_0.Checked = False
        _OptionRegistro_1.Checked = False
        _OptionRegistro_2.Checked = False
        _OptionRegistro_3.Checked = False
    End Sub

    Private Sub SettaButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        LastButt = 27
        Close()
    End Sub

    Private Sub SettaButtonOKClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        LastButt = 0
        If _OptionRegistro_0.Checked Then SelectedValue = 1
        If _OptionRegistro_1.Checked Then SelectedValue = 2
        If _OptionRegistro_2.Checked Then SelectedValue = 3
        If _OptionRegistro_3.Checked Then SelectedValue = 4

        ' Val of the empty string is 0, so with no option checked the message shows and the form
        ' stays open.
        If Val(SelectedValue) < 1 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Precisare la scelta", vbInformation, "")
            Exit Sub
        Else
            Close()
        End If

    End Sub

    Private Sub Form_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            LastButt = 27
            Close()
        End If
        ' Writing the same code back leaves the key unchanged; only a code of 0 is swallowed.
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Public Sub SelectOption(ByVal newVal As Short)
        Select Case newVal
            Case 1
                _OptionRegistro_0.Checked = True
            Case 2
                _OptionRegistro_1.Checked = True
            Case 3
                _OptionRegistro_2.Checked = True
            Case 4
                _OptionRegistro_3.Checked = True
        End Select
        ' Stored even when newVal is outside 1 to 4, in which case no option is checked.
        SessionState.AppState.RetentionDays = newVal
    End Sub

    Private Sub SettarMantieniConsenso(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If EnableRefresh = True Then
            Select Case SessionState.AppState.RetentionDays
                Case 1
                    _OptionRegistro_0.Checked = True
                Case 2
                    _OptionRegistro_1.Checked = True
                Case 3
                    _OptionRegistro_2.Checked = True
                Case 4
                    _OptionRegistro_3.Checked = True
            End Select
        End If
    End Sub

    Private Sub RefreshBackColor(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If ThemeEnabled = True Then
            ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.ThemeMode, SessionState.AppState.ItemCount, False)
            Me.BackColor = SessionState.AppState.HeaderColor
            ' Text turns white only when the header colour counts as dark at threshold 175.
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then ControlTheming.AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, SessionState.AppState.HeaderColor)
        Else
            ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub

End Class
End Namespace
