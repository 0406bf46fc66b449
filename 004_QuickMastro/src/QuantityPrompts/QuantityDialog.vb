' Prompt for a quantity: the value is reset to zero on load and parsed into Quantity on OK.
Namespace QuantityPrompts
Friend Class QuantityDialog
    Inherits System.Windows.Forms.Form
    Public Quantity As Decimal
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Val keeps only the leading number, so "12x" gives 12 and blank text gives 0.
        Quantity = Val(txtQuantita.Text)
        Me.Hide()
    End Sub

    Private Sub frmInputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Quantity = 0
        txtQuantita.Text = "0"

    End Sub
End Class
End Namespace
