Namespace QuickMastro
''' <summary>The main menu's entries that open the working-date dialog and the company list
''' (Activation2, Associations); built once those folders are.</summary>
Partial Public Class frm__MainMenu

    Private Sub SelectDateAndCompany()
        Activation2.ActivationHelper.ShowActivationDialog(False)
    End Sub

    ''' <summary>Working date (and company when the date lies in no open year), then the settings
    ''' of the company are read again.</summary>
    Private Sub ChangeWorkingDate(ByVal sender As Object, ByVal e As EventArgs) Handles CambioDataToolStripMenuItem.Click
        If EsisteTaskAttivo() Then Exit Sub
        Activation2.ActivationHelper.ShowActivationDialog(False)
        BackGroundStart()
        btnHome_ClickButtonArea(Nothing, Nothing)
    End Sub

    Private Sub OpenCompanyList(ByVal sender As Object, ByVal e As EventArgs) Handles ListaAziendeToolStripMenuItem.Click
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New Associations.MainForm
        f.ShowDialog()
        ' IsReady stays True when the list closes without a company chosen.
        If Not f.IsReady Then
            BackGroundStart()
            btnHome_ClickButtonArea(Nothing, Nothing)
        End If
    End Sub

End Class
End Namespace
