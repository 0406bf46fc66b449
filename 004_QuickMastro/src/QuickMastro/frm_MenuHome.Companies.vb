Namespace QuickMastro
''' <summary>The home page's company list button (Associations); built once that folder is.</summary>
Partial Public Class frm_MenuHome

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
