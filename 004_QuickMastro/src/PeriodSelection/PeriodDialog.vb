' Lets the user pick one of two half-year periods and reports the result through public fields.
' Each option's text uses characters 7 to 10 of a session value. ResultCode is 0 after a confirmed
' choice, with FromPeriod and ToPeriod filled. It is 3 after Esc, the exit button or a user close.
' Load sets the option captions, Shown positions the form and can theme it, and confirmation comes
' from OK or Enter.
Imports System.Math
Imports System.Data.OleDb

Namespace PeriodSelection
Friend Class PeriodDialog
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reset to 0 on Load, so a reused instance does not keep an earlier cancel code.
    ''' </summary>
    Public ResultCode As Short

    Public FromPeriod As String
    Public ToPeriod As String
    Public UseThemeColors As Boolean = False

    Private Sub ConfirmSelection()
        ' Option 0 slices CurrencyCode and option 1 slices CurrencySymbol. Mid$(s, 7, 4) on
        ' "ABCDEFGHIJKL" gives "GHIJ". It gives fewer characters for a shorter string, and an
        ' empty string when s has under 7 characters.
        If _OptPeriodo_0.Checked = True Then
            FromPeriod = "1° Semestre " & Mid$(SessionState.AppState.CurrencyCode, 7, 4)
            ToPeriod = "2° Semestre " & Mid$(SessionState.AppState.CurrencyCode, 7, 4)
        Else
            FromPeriod = "1° Semestre " & Mid$(SessionState.AppState.CurrencySymbol, 7, 4)
            ToPeriod = "2° Semestre " & Mid$(SessionState.AppState.CurrencySymbol, 7, 4)
        End If

        ResultCode = 0 'no errore
        Me.Hide()
    End Sub

    Private Sub PeriodDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyCode As Short
        keyCode = Asc(e.KeyChar)
        If keyCode = 13 Then
            ' Enter confirms only when the focused control has TabIndex 1; otherwise the key
            ' passes through unchanged.
            If Me.ActiveControl.TabIndex = 1 Then
                ConfirmSelection()
            End If
        End If

        If keyCode = 27 Then
            ResultCode = 3 'pressione esc
            Me.Hide()
        End If

        e.KeyChar = Chr(keyCode)
        ' Only a null character is swallowed; every other key reaches the control.
        If keyCode = 0 Then e.Handled = True

    End Sub

    Private Sub PeriodDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim secondOptionText As String
        Dim firstOptionText As String
        secondOptionText = ""
        firstOptionText = ""

        ResultCode = 0

        firstOptionText = "1° Semestre " & Mid$(SessionState.AppState.CurrencyCode, 7, 4) & " al " & Mid$(SessionState.AppState.CurrencyCode, 7, 4)

        secondOptionText = "1° Semestre " & Mid$(SessionState.AppState.CurrencySymbol, 7, 4) & " al " & Mid$(SessionState.AppState.CurrencySymbol, 7, 4)


        _OptPeriodo_0.Text = firstOptionText
        _OptPeriodo_1.Text = secondOptionText
    End Sub

    Private Sub PeriodDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The incoming Cancel value is written back unchanged, so the close itself is never
        ' blocked; only the result code changes.
        Dim Annullo As Boolean = e.Cancel
        Select Case e.CloseReason
            Case CloseReason.UserClosing
                ResultCode = 3
        End Select

        e.Cancel = Annullo
    End Sub


    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ConfirmSelection()
    End Sub


    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ResultCode = 3  'pressione esci
        Me.Hide()
    End Sub


    Private Sub PeriodDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim CurrForm As System.Windows.Forms.Form
        ' Themed mode passes the session style and item count to PositionForm. It switches
        ' controls to white text when the header color counts as dark against threshold 175.
        If UseThemeColors = True Then
            CurrForm = Me
            ControlTheming.AppUtilities.PositionForm(CurrForm, SessionState.AppState.ThemeStyle, SessionState.AppState.ItemCount, False)
            Me.BackColor = SessionState.AppState.HeaderColor
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) = True Then
                Call ControlTheming.AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, SessionState.AppState.HeaderColor)
            End If
        Else
            CurrForm = Me
            ControlTheming.AppUtilities.PositionForm(CurrForm, 0, 0, True)
        End If
    End Sub
End Class
End Namespace
