' Handles a mouse click by hiding the form, keeping its instance for reuse.
#Disable Warning IDE1006 ' Naming Styles
Namespace QuickMastro
Partial Class frm_ETS_ImportazioneAna
    Inherits System.Windows.Forms.Form

    Private Sub HideOnMouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Me.Visible = False
    End Sub

End Class
End Namespace
#Enable Warning IDE1006 ' Naming Styles
