Namespace PostingDialogs
''' <summary>
''' The question the invoice and entry forms ask after saving a document (PostingDialogs.
''' PostingConfirmDialog, missing from the first commit), written from its callers: they may hide
''' cmdContabilizza, call ShowDialog and read AppState.ProxyPort - 1 opens the payment schedule
''' with accounting off, 2 (cmdContabilizza) opens it with accounting on, 0 opens nothing.
''' </summary>
Public Class PostingConfirmDialog
    Inherits Form

    Public ReadOnly cmdScadenze As New Button With {.Text = "Scadenze", .Width = 120, .Location = New Point(12, 12)}
    Public ReadOnly cmdContabilizza As New Button With {.Text = "Contabilizza", .Width = 120, .Location = New Point(140, 12)}
    Public ReadOnly cmdEsci As New Button With {.Text = "Esci", .Width = 120, .Location = New Point(268, 12), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(400, 50)
        Controls.AddRange({cmdScadenze, cmdContabilizza, cmdEsci})
        CancelButton = cmdEsci
        AddHandler cmdScadenze.Click, Sub() Answer(1)
        AddHandler cmdContabilizza.Click, Sub() Answer(2)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        SessionState.AppState.ProxyPort = 0
        MyBase.OnShown(e)
    End Sub

    Private Sub Answer(choice As Short)
        SessionState.AppState.ProxyPort = choice
        DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace
