' The dialog frm_ETS_Sponsor and frm_ETS_Tesserati open to ask whether a subscription's due dates are
' unified on one date (its designer and code were lost; written from those callers): the caller sets
' LabelRate's text, reads DTP_Scadenza.Value, and treats an empty pubRisposta as the user's confirmation.
Namespace QuickMastro
Public Class frm_ETS_AskScade
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelRate As Label
    Friend WithEvents DTP_Scadenza As DateTimePicker
    Friend WithEvents btnConferma As Button
    Friend WithEvents btnAnnulla As Button
    ''' <summary>"" once the user confirms; "N" when the dialog is cancelled or closed.</summary>
    Public pubRisposta As String = "N"

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        LabelRate = New Label With {.Location = New Point(12, 12), .Size = New Size(360, 40)}
        DTP_Scadenza = New DateTimePicker With {.Location = New Point(12, 58), .Format = DateTimePickerFormat.Short, .Width = 120}
        btnConferma = New Button With {.Text = "OK", .Location = New Point(216, 96), .DialogResult = DialogResult.OK}
        btnAnnulla = New Button With {.Text = "Annulla", .Location = New Point(297, 96), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({LabelRate, DTP_Scadenza, btnConferma, btnAnnulla})
        AcceptButton = btnConferma
        CancelButton = btnAnnulla
        ClientSize = New Size(384, 132)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        Name = "frm_ETS_AskScade"
    End Sub

    Private Sub btnConferma_Click(sender As Object, e As EventArgs) Handles btnConferma.Click
        pubRisposta = ""
        Close()
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        pubRisposta = "N"
        Close()
    End Sub
End Class
End Namespace
