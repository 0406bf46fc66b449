Namespace FinancialStatements
    ''' <summary>
    ''' Asks the VAT rate the statement indices are built with (XbrlExportForm's caller reads pubAliquota
    ''' after ShowDialog). Written from that caller: a rate box with OK and Cancel; Cancel or an unreadable
    ''' rate leaves pubAliquota at 0.
    ''' </summary>
    Friend Class frmAskAliqIVA
        Inherits System.Windows.Forms.Form

        Public pubIsFromMenu As Boolean
        Public pubAliquota As Decimal
        Friend WithEvents txtAliquota As New TextBox() With {.Left = 12, .Top = 12, .Width = 80}
        Friend WithEvents cmdOK As New Button() With {.Left = 100, .Top = 10, .Text = "OK", .DialogResult = DialogResult.OK}
        Friend WithEvents cmdAnnulla As New Button() With {.Left = 180, .Top = 10, .Text = "X", .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Me.ClientSize = New Size(270, 46)
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Controls.AddRange({txtAliquota, cmdOK, cmdAnnulla})
            Me.AcceptButton = cmdOK : Me.CancelButton = cmdAnnulla
        End Sub

        Private Sub ReadRate(sender As Object, e As EventArgs) Handles cmdOK.Click
            Dim rate As Decimal
            If Decimal.TryParse(txtAliquota.Text.Replace(",", "."), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, rate) AndAlso rate >= 0 Then pubAliquota = rate
        End Sub
    End Class
End Namespace
