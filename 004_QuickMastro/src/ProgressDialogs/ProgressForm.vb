' A progress dialog that positions itself when loaded and can switch its bar to an indeterminate
' marquee. Its cancel button sets the public Cancelled flag. The shared CenterForm helper places
' any form, either at a fixed point or centred over a parent or screen.
Namespace ProgressDialogs
Friend Class ProgressForm
    Private Sub ProgressForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub

    Public Sub ShowMarquee()
        Me.ProgressBar.Style = ProgressBarStyle.Marquee
        ' In marquee style the bar ignores Value and animates continuously; the speed is the delay
        ' in milliseconds between updates.
        Me.ProgressBar.MarqueeAnimationSpeed = 30
    End Sub

    Private Sub RefreshForm()

        Me.Refresh()

    End Sub
    ''' <summary>
    ''' If any open form has an MDI parent whose name starts with either prefix, the child goes to a
    ''' fixed 300,300. Otherwise it is centred over the parent's client area in screen coordinates,
    ''' or over the working area of the screen holding the child.
    ''' </summary>
    Public Shared Sub CenterForm(ByVal frmChild_ As System.Windows.Forms.Form, Optional ByVal frmParent_ As System.Windows.Forms.Form = Nothing)

        Dim iPosX As Integer
        Dim iPosY As Integer

        Dim objOpenSpreadsheet As List(Of Form) = AmountTools.AppHelpers.GetOpenForms()
        Dim IsMdiSpreadsheetActive As Boolean = False

        For Each Item As Form In objOpenSpreadsheet
            If Item IsNot Nothing Then
                If Item.MdiParent IsNot Nothing Then
                    If Item.MdiParent.Name.StartsWith("gesVMVM") Or Item.MdiParent.Name.StartsWith("gesPFPF") Then
                        IsMdiSpreadsheetActive = True
                        Exit For
                    End If
                End If
            End If
        Next

        If IsMdiSpreadsheetActive = True Then

            frmChild_.Left = 300
            frmChild_.Top = 300

        Else

            Dim parentRect As Rectangle

            If frmParent_ IsNot Nothing Then
                parentRect = frmParent_.RectangleToScreen(frmParent_.ClientRectangle)
            Else
                parentRect = Screen.FromPoint(frmChild_.Location).WorkingArea
            End If

            ' Example: left 100, width 800 and child width 300 give 100 + (500 \ 2) = 350; a child
            ' wider than its parent lands left of it.
            iPosX = parentRect.Left + ((parentRect.Width - frmChild_.Width) \ 2)
            iPosY = parentRect.Top + ((parentRect.Height - frmChild_.Height) \ 2)

            frmChild_.Location = New System.Drawing.Point(iPosX, iPosY)

        End If

    End Sub
    Public Cancelled As Boolean = False
    Private Sub ProgressForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Nothing here resets the flag, so it stays True once set.
        Cancelled = True

    End Sub
    Sub New()
        InitializeComponent()

        'Inizializzo la progress bar
        Me.ProgressBar.Maximum = 20
        ' Any Value set on the bar must stay between 1 and 20.
        Me.ProgressBar.Minimum = 1

    End Sub
End Class
End Namespace
