Namespace Dialogs
''' <summary>
''' The program's notice box (Dialogs.MessageDialog, missing from the first commit): callers set
''' lblTesto.Text, call ShowDialog, then Close. It shows the text and closes itself after
''' CloseAfterMs (or on OK), so a long job that follows is announced without waiting for the user.
''' </summary>
Public Class MessageDialog
    Inherits Form

    Public ReadOnly lblTesto As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Public CloseAfterMs As Integer = 1500
    Private ReadOnly _ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
    Private WithEvents _timer As New Timer

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(420, 120)
        ControlBox = False
        Controls.Add(lblTesto)
        Controls.Add(_ok)
        AcceptButton = _ok
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        _timer.Interval = Math.Max(1, CloseAfterMs)
        _timer.Start()
    End Sub

    Private Sub OnTimerTick(sender As Object, e As EventArgs) Handles _timer.Tick
        _timer.Stop()
        DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace
