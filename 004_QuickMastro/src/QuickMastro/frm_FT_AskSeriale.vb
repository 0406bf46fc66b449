Namespace QuickMastro
''' <summary>
''' Asks for the 5-character serial of a register. The caller sets lblTitle and txtSeriale (the
''' proposal) before ShowDialog and reads pubSeriale after: the typed text on OK or Enter, the
''' proposal unchanged on Escape or when the window is closed.
''' </summary>
Public Class frm_FT_AskSeriale
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTitle As New Label With {.AutoSize = True, .Location = New Point(12, 12)}
    Friend WithEvents txtSeriale As New TextBox With {.MaxLength = 5, .Width = 80, .Location = New Point(12, 40), .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(110, 38)}
    Public pubIsFromMenu As Boolean = False
    Public pubSeriale As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.ClientSize = New Size(300, 80)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.AcceptButton = cmdOK
        Me.Controls.AddRange({lblTitle, txtSeriale, cmdOK})
    End Sub

    Private Sub OnLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        pubSeriale = txtSeriale.Text
    End Sub

    Private Sub OnOK(sender As Object, e As EventArgs) Handles cmdOK.Click
        pubSeriale = txtSeriale.Text
        Me.Close()
    End Sub

    Private Sub OnKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
End Namespace
