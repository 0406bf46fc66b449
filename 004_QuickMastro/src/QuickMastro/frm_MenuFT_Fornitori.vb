Namespace QuickMastro
    ''' <summary>
    ''' Sub-menu page of the suppliers archive (main menu, Archivio fornitori), shown in the main window by
    ''' ImpostaActiveForm. Its entries open screens of parts not yet in the build; the page
    ''' gets a button for each as those screens join (see the README's waiting list).
    ''' </summary>
    Public Class frm_MenuFT_Fornitori
        Inherits System.Windows.Forms.Form

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.ControlBox = False
            Me.ShowInTaskbar = False
        End Sub
    End Class
End Namespace
