Namespace OrderMatchingApp
''' <summary>
''' The code prompt OrderMatchingForm opens (default instance) to change a reclassification code:
''' it sets the caption (lblScelta) and the current code (txtcodbuono), shows it modally and reads
''' back the code and LastKey (27 when left with Escape). Written from that caller.
''' </summary>
Friend Class frmAskRiclassi
    Inherits System.Windows.Forms.Form

    Public LastKey As Integer
    Private ReadOnly _caption As New Label With {.AutoSize = True, .Location = New Point(12, 12)}
    Private ReadOnly _code As New TextBox With {.Location = New Point(12, 36), .Width = 260}

    Public Sub New()
        ClientSize = New Size(284, 72)
        FormBorderStyle = FormBorderStyle.FixedDialog
        KeyPreview = True
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(_caption)
        Controls.Add(_code)
    End Sub

    Public Property lblScelta As String
        Get
            Return _caption.Text
        End Get
        Set(value As String)
            _caption.Text = value
        End Set
    End Property

    Public Property txtcodbuono As String
        Get
            Return _code.Text
        End Get
        Set(value As String)
            _code.Text = value
        End Set
    End Property

    Private Sub frmAskRiclassi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Escape Then
            LastKey = e.KeyCode
            e.Handled = True
            Hide()
        End If
    End Sub

    Private Sub frmAskRiclassi_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        LastKey = 0
        _code.SelectAll()
        _code.Focus()
    End Sub
End Class
End Namespace
