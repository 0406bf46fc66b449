' Shows a message with up to five captioned choice buttons and reports which one was pressed
' through Result. The caller sets ThemeEnabled if wanted, calls ShowMessage to set the text and
' lay out the buttons, shows the form, then reads Result. Each button click stores its own number
' and hides the form. A user close while the form is visible stores 27 instead. The Shown handler
' places the form relative to its owner and applies the theme colours.
Namespace ChoiceDialog
Friend Class ChoiceDialogForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds 27 until a choice is made, or after a user close of the visible form; otherwise it is
    ''' 1 to 5, matching the button number, not its position in the row.
    ''' </summary>
    Public Result As Integer
    ''' <summary>
    ''' Read only in the Shown handler, so it must be set before the form is shown.
    ''' </summary>
    Public ThemeEnabled As Boolean = False

    Public Sub New()
        InitializeComponent()
        Result = 27
    End Sub

#Region "Eventi button"

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Result = 1
        ' Hide keeps the instance alive so the caller can read Result; the form is no longer
        ' visible when FormClosing follows, so the chosen number is not overwritten.
        Me.Hide()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Result = 2
        Me.Hide()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Result = 3
        Me.Hide()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Result = 4
        Me.Hide()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Result = 5
        Me.Hide()
    End Sub

#End Region

    ''' <summary>
    ''' Call this before showing the form, since the layout depends on the final width. Captions are
    ''' tested after trimming but displayed untrimmed. A blank caption hides its button and takes no
    ''' space in the row.
    ''' </summary>
    Public Sub ShowMessage(ByVal stringa As String, Optional ByVal LarghezzaFrm As Integer = 600, Optional ByVal NrPulsanti As Integer = 1, Optional ByVal WidthButton As Integer = 97, Optional ByVal DistanzaClick As Integer = 15, Optional ByVal tButton1 As String = "", Optional ByVal tButton2 As String = "", Optional ByVal tButton3 As String = "", Optional ByVal tButton4 As String = "", Optional ByVal tButton5 As String = "")
        Me.Label1.Text = stringa
        Me.Width = LarghezzaFrm
        Me.Button1.Width = WidthButton
        Me.Button2.Width = WidthButton
        Me.Button3.Width = WidthButton
        Me.Button4.Width = WidthButton
        Me.Button5.Width = WidthButton

        Dim PosY As Integer
        Dim Count As Short
        Dim PosX As Integer
        Dim Testo As String

        ' Button widths are assigned above, before this line reads Button1.Width. The row of
        ' buttons with a caption is centred in the client area.
        Dim Visibili As Integer = {tButton1, tButton2, tButton3, tButton4, tButton5}.Count(Function(t) Trim(t) <> "")
        ' All buttons share WidthButton, so Button1.Width stands for each one. For example, a
        ' client width of 584 with gap 15, width 97 and two captions gives (599 - 224) / 2 =
        ' 187.5. CInt rounds this to 188, so the buttons start at 188 and 300.
        PosX = CInt((Me.ClientSize.Width + DistanzaClick - ((Button1.Width + DistanzaClick) * Visibili)) / 2)
        Count = 0
        Testo = Trim(tButton1)
        If Testo <> "" Then
            Button1.Left = PosX
            Button1.Text = tButton1
            Button1.Visible = True

            Count = Count + 1
            PosY = PosY + Button1.Width
            PosX = PosX + Button1.Width + DistanzaClick
        Else
            Button1.Visible = False
        End If

        ' Later buttons pick up PosX wherever the previous shown button left it. If caption 1 is
        ' blank, Button2 takes the first slot.
        Testo = Trim(tButton2)
        If Testo <> "" Then
            Me.Button2.Left = PosX
            Button2.Text = tButton2
            Button2.Visible = True

            Count = Count + 1
            PosY = PosY + Button2.Width
            PosX = PosX + Button2.Width + DistanzaClick
        Else
            Button2.Visible = False
        End If

        Testo = Trim(tButton3)
        If Testo <> "" Then
            Button3.Left = PosX
            Button3.Text = tButton3
            Button3.Visible = True

            Count = Count + 1
            PosY = PosY + Button3.Width
            PosX = PosX + Button3.Width + DistanzaClick

        Else
            Button3.Visible = False
        End If

        Testo = Trim(tButton4)
        If Testo <> "" Then
            Button4.Left = PosX
            Button4.Text = tButton4
            Button4.Visible = True

            Count = Count + 1
            PosY = PosY + Button4.Width
            PosX = PosX + Button4.Width + DistanzaClick
        Else
            Button4.Visible = False
        End If


        Testo = Trim(tButton5)
        If Testo <> "" Then
            Button5.Left = PosX
            Button5.Text = tButton5
            Button5.Visible = True

            Count = Count + 1
            PosY = PosY + Button5.Width
            PosX = PosX + Button5.Width + DistanzaClick
        Else
            Button5.Visible = False
        End If

        ' The label is only widened and centred when at least one button is shown; with none it
        ' keeps its designer layout.
        If Count > 0 Then
            Me.Label1.Width = Me.Width - (Me.Label1.Left * 2)
            Me.Label1.TextAlign = ContentAlignment.MiddleCenter
        End If
    End Sub


    Private Sub ChoiceDialogForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim cancelValue As Boolean = e.Cancel
        Dim reason As CloseReason = e.CloseReason
        ' Only a user close of the shown form resets Result (Mono also raises this when a button
        ' has hidden it). Closes for other reasons keep the last value.
        If reason = CloseReason.UserClosing AndAlso Visible Then
            Result = 27
        End If
        e.Cancel = cancelValue
    End Sub
    Private Sub ChoiceDialogForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        If Not Owner Is Nothing Then
            ' Placed relative to the owner's top, kept inside the owner's screen working area.
            Me.Top = Math.Max(Screen.FromControl(Owner).WorkingArea.Top, Owner.Top + CInt((Owner.Height - Me.Height) / 3))
        End If
        ' The header-colour background gets white foreground colours only when IsDarkColor accepts
        ' it at the 175 setting.
        If ThemeEnabled Then
            ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.ThemeMode, SessionState.AppState.ItemCount, False)
            Me.BackColor = SessionState.AppState.HeaderColor
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
                ControlTheming.AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, SessionState.AppState.HeaderColor)
            End If
        Else
            ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub

End Class
End Namespace
