Namespace QuickMastro
Partial Public Class frm_MenuIVA
    Inherits System.Windows.Forms.Form

    ''' <summary>Sets the form up as a page of the main window: no frame, no control box.</summary>
    Private Sub Init()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
    End Sub

    ''' <summary>A job starts from this page: the wait cursor shows until Menu_Exit.</summary>
    Private Sub Con_Menu()
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub Menu_Exit()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>Opens a job form in the main window, over this page (on its own when the page
    ''' has no main window).</summary>
    Private Sub ImpostaActiveForm(ByVal jobForm As Form)
        If Me.MdiParent IsNot Nothing Then jobForm.MdiParent = Me.MdiParent
        jobForm.Show()
        jobForm.BringToFront()
    End Sub

    ''' <summary>While a simplified register is being built its shortcuts (the buttons of
    ''' GB_SEMPLIFICATA) are off, so it cannot be started twice.</summary>
    Private Sub AnnullaScorciatoiaRegistro()
        GB_SEMPLIFICATA.Enabled = False
        Con_Menu()
    End Sub

    Private Sub FaiScorciatoiaRegistro()
        Menu_Exit()
        GB_SEMPLIFICATA.Enabled = True
    End Sub

End Class
End Namespace
