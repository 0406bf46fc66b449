Namespace QuickMastro
''' <summary>The home page's buttons joined to their jobs (company fiscal data, e-mail) and the agenda's
''' "Apri" column (the registry of the event's account).</summary>
Partial Public Class frm_MenuHome

    Private Sub OpenFiscalData(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnParametriConta.ClickButtonArea
        Dim f As New VatDeclarationForms.VatOptionsForm
        f.ShowDialog(Me)
    End Sub

    ''' <summary>As the old launcher's cmdSendEmail: the window opens once the settings are read.</summary>
    Private Sub OpenEmail(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnInvioEmails.ClickButtonArea
        Dim frm As New EmailSender.EmailSenderForm
        If frm.InvioMultiNoAllegatoPredef() = False Then Exit Sub
        frm.ShowDialog(Me)
    End Sub

    Private Sub OnAgendaCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles flexAgenda.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex <> _buttonColumnIndex Then Exit Sub
        Dim oFrmAnag As New Global.Invoicing2.AccountEntryForm
        oFrmAnag.LoadAccount(flexAgenda.TextMatrix(e.RowIndex, 7).Trim)
        oFrmAnag.ShowDialog(Me)
    End Sub

End Class
End Namespace
