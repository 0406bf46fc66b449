Namespace QuickMastro
Partial Public Class frm_MenuHome
    ''' <summary>The agenda's add button: a new event in frmAddAgenda, then the grid is read again.</summary>
    Private Sub OnAgendaAddClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdAdd_Agenda.ClickButtonArea
        Dim f As New frmAddAgenda With {.pubIsAdd = True, .pubIsFromMenu = True}
        f.ShowDialog()
        LoadAgendaGrid()
    End Sub
End Class
End Namespace
