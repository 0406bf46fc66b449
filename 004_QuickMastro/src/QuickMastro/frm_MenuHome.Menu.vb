Namespace QuickMastro
Partial Public Class frm_MenuHome
    Inherits System.Windows.Forms.Form

    ''' <summary>Sets the form up as a page of the main window: no frame, no control box.</summary>
    Private Sub Init()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
    End Sub

    ''' <summary>The agenda is read when the page opens and again on each filter change.</summary>
    Private Sub RefreshAgenda(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load, chkChiusi.CheckedChanged, chkEventiAttivi.CheckedChanged
        LoadAgendaGrid()
    End Sub

    Private Sub OnAgendaFilterClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdFiltro_Agenda.ClickButtonArea
        LoadAgendaGrid()
    End Sub

    Private Sub OpenCompanyList(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnListaAziende.ClickButtonArea
        Dim f As New Associations.MainForm
        f.ShowDialog()
        ' IsReady stays True when the list closes without a company chosen.
        If Not f.IsReady AndAlso TypeOf Me.MdiParent Is frm__MainMenu Then
            Dim menu As frm__MainMenu = CType(Me.MdiParent, frm__MainMenu)
            menu.BackGroundStart()
            menu.btnHome_ClickButtonArea(Nothing, Nothing)
        End If
    End Sub

End Class
End Namespace
