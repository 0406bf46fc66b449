Namespace MessageDialogs
''' <summary>
''' The program's key-answer notice (MessageDialogs.MessagePopupForm, missing from the first
''' commit), written from its callers (invoice and entry forms): they set lblTesto.Text, call
''' ShowDialog, read CloseCode and Close. The text stays up until a key ends it: Escape gives 27
''' (leave), F7 gives 118 (go on anyway); closing the box any other way reads as Escape.
''' </summary>
Public Class MessagePopupForm
    Inherits Form

    Public ReadOnly lblTesto As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Public CloseCode As Integer = Keys.Escape

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(480, 140)
        KeyPreview = True
        Controls.Add(lblTesto)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        CloseCode = Keys.Escape
        MyBase.OnShown(e)
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F7 Then
            CloseCode = e.KeyCode
            e.Handled = True
            DialogResult = If(e.KeyCode = Keys.F7, DialogResult.OK, DialogResult.Cancel)
        End If
    End Sub
End Class
End Namespace
