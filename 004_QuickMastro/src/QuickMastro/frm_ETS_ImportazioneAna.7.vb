' Adds handlers to the import form: one hides the form on Escape, the other ignores its event.
Imports QuickMastro.Mod_VARIE_ETS
Imports QuickMastro.Mod_VARIE
Imports System.IO.Compression
Imports Newtonsoft.Json

Namespace QuickMastro
Partial Public Class frm_ETS_ImportazioneAna
    Inherits System.Windows.Forms.Form

    Private Sub TabIdx_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Chr(27) is Escape; setting Visible to False hides the form without closing it.
        If e.KeyChar = Chr(27) Then Me.Visible = False

    End Sub

    Private Sub HandleEmptyEvent(sender As Object, e As EventArgs)


    End Sub

End Class
End Namespace
