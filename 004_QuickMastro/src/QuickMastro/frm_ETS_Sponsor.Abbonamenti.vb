Namespace QuickMastro
Partial Public Class frm_ETS_Sponsor
    ''' <summary>Reloads the subscription grid of the sponsor shown.</summary>
    Private Sub LoadAbbonamenti()
        rll_ETS_LoadAbbonamenti(gridAbbonamenti, RegistryCode)
    End Sub
End Class
End Namespace
