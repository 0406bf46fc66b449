' Lets the user edit five numbered e-mail templates, one subject and one body each. The slot combo
' drives everything: each change of slot hands the two text boxes to Mod_VARIE_ETS's read routine
' for that slot. Salva writes the current texts back to the selected slot. Edits not saved before
' switching slot are not written.
Namespace QuickMastro
''' <summary>Edits the five e-mail templates (opened by EmailSenderForm's template button; written from that caller):
''' pick a slot, change subject and body, save.</summary>
Public Class frm_GestioneModEmails
    Inherits Form
    Friend WithEvents cboSlot As New ComboBox With {.Left = 12, .Top = 12, .Width = 80, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend txtSubject As New TextBox With {.Left = 12, .Top = 42, .Width = 460}
    Friend txtBody As New TextBox With {.Left = 12, .Top = 72, .Width = 460, .Height = 260, .Multiline = True, .ScrollBars = ScrollBars.Vertical}
    Friend WithEvents cmdSave As New Button With {.Left = 316, .Top = 340, .Text = "Salva"}
    Friend WithEvents cmdExit As New Button With {.Left = 397, .Top = 340, .Text = "Esci"}

    Public Sub New()
        Controls.AddRange(New Control() {cboSlot, txtSubject, txtBody, cmdSave, cmdExit})
        ClientSize = New Size(484, 375) : FormBorderStyle = FormBorderStyle.FixedDialog : StartPosition = FormStartPosition.CenterParent
        CancelButton = cmdExit
        ' The items are boxed Integers, so CInt(SelectedItem) in both handlers converts them
        ' directly.
        cboSlot.Items.AddRange(New Object() {1, 2, 3, 4, 5})
        ' Setting the index here already raises SelectedIndexChanged, because the WithEvents field
        ' is wired before the constructor body runs, so slot 1 is loaded when the form opens.
        cboSlot.SelectedIndex = 0
    End Sub

    Private Sub cboSlot_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSlot.SelectedIndexChanged
        Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(CInt(cboSlot.SelectedItem), Nothing, txtSubject, txtBody)
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Only the slot selected at the moment of the click is written.
        Mod_VARIE_ETS.rll_WriteModelloEmail_ETS(CInt(cboSlot.SelectedItem), txtSubject.Text, txtBody.Text)
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Close()
    End Sub
End Class
End Namespace
