Namespace QuickMastro
Partial Public Class frm__MainMenu
    Inherits Form

    ''' <summary>The sub-menu page shown now in the main window (set by ImpostaActiveForm).</summary>
    Private _subMenu As Form

    ''' <summary>Working date and company at the start (frm__MainMenu.Companies.vb, built with the company list).</summary>
    Partial Private Sub SelectDateAndCompany()
    End Sub

    ''' <summary>
    ''' At the start (pubStartSelAzienda, set by the launcher after the licence check) the working
    ''' date is asked and, when it lies in no open year, the company list; then the archives are
    ''' brought up to date. Every opening reads the company settings and shows the home page.
    ''' </summary>
    Private Sub OnMainMenuLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _elapsedTimer = New Stopwatch()
        If pubStartSelAzienda Then
            pubStartSelAzienda = False
            SelectDateAndCompany()
            Global.DatabaseRepair.DatabaseMaintenance.RunMigration()
        End If
        BackGroundStart()
        btnHome_ClickButtonArea(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' True when a job form is open in the main window; it is brought to the front, so a menu
    ''' does not open another page over it.
    ''' </summary>
    Private Function EsisteTaskAttivo() As Boolean
        For Each f As Form In Me.MdiChildren
            If f IsNot _subMenu AndAlso f.Visible Then
                f.Activate()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shows pubActiveForm, the sub-menu just created, in the main window in place of the one
    ''' shown before; the caption names it in the title bar of the page.
    ''' </summary>
    Private Sub ImpostaActiveForm(ByVal caption As String)
        If _subMenu IsNot Nothing AndAlso _subMenu IsNot pubActiveForm Then _subMenu.Close()
        _subMenu = pubActiveForm
        With pubActiveForm
            .MdiParent = Me
            .FormBorderStyle = FormBorderStyle.None
            .ControlBox = False
            .Dock = DockStyle.Fill
            .Show()
            .BringToFront()
        End With
        lblTitleTopLeft.Text = caption
    End Sub

    ''' <summary>Opens the home page. Job forms call it (with Nothing) before they close.</summary>
    Public Sub btnHome_ClickButtonArea(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnHome.ClickButtonArea, btnHomeMENU.ClickButtonArea
        pubActiveForm = New frm_MenuHome
        ImpostaActiveForm(btnHome.Text)
    End Sub

    ''' <summary>Closes the sub-menu page shown now.</summary>
    Private Sub btnIndietro_ClickButtonArea(ByVal sender As Object, ByVal e As MouseEventArgs)
        If _subMenu IsNot Nothing Then _subMenu.Close()
        _subMenu = Nothing
        pubActiveForm = Nothing
    End Sub

    Private Sub OpenVatMenu(ByVal sender As Object, ByVal e As MouseEventArgs) Handles bnRegistriIVA.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        pubActiveForm = New frm_MenuIVA
        ImpostaActiveForm(bnRegistriIVA.Text)
    End Sub

    ''' <summary>The licence dialog; an accepted licence takes effect at the next start.</summary>
    Private Sub OpenActivation(ByVal sender As Object, ByVal e As EventArgs) Handles AttivazioneToolStripMenuItem.Click
        Dim f As New LicensingMAIN()
        f.ShowDialog()
        If f.pubIsActivationValid Then
            AmountTools.AppHelpers.ExitApplication(False, "")
            End
        End If
    End Sub

    Private Sub OpenPurchasePage(ByVal sender As Object, ByVal e As EventArgs) Handles AcquistoLicenzaToolStripMenuItem.Click
        Process.Start(Activation.LicenseChecks.PurchaseUrl)
    End Sub

    Private Sub OpenRenewPage(ByVal sender As Object, ByVal e As EventArgs) Handles btnRinnovo.Click
        Process.Start(Activation.LicenseChecks.RenewUrl)
    End Sub

    Private Sub ExitProgram(ByVal sender As Object, ByVal e As EventArgs) Handles UscitaToolStripMenuItem1.Click
        AmountTools.AppHelpers.ExitApplication(True, "")
        End
    End Sub

    ''' <summary>The VAT codes table, opened as the old launcher's mnuAliqIVA does.</summary>
    Private Sub OpenVatCodes(ByVal sender As Object, ByVal e As EventArgs) Handles GestioneCodiciIVAToolStripMenuItem.Click
        Dim Frm As New Global.App.VatDetails.VatRateForm
        Frm.Hide()
        Frm.IsClosing = True
        Frm.SelectedCode = Resources2.StringTable.GetString2(387408)
        Frm.PopulateForm()
        Frm.ShowDialog(Me)
    End Sub

    ''' <summary>Rebuilds the archive indexes (the old launcher's btnIndici).</summary>
    Private Sub RebuildIndexes(ByVal sender As Object, ByVal e As EventArgs) Handles OrganizzazioneArchiviindiciToolStripMenuItem.Click
        Global.Connections.LicenseVerifier.RunProcess("", False, False, False)
    End Sub

    Private Sub OpenBackup(ByVal sender As Object, ByVal e As EventArgs) Handles BackupToolStripMenuItem.Click
        Dim f As New Global.BackupTool.BackupForm
        f.ShowDialog(Me)
    End Sub

    Private Sub OpenRestore(ByVal sender As Object, ByVal e As EventArgs) Handles RipristinoArchiviToolStripMenuItem.Click
        Dim f As New Global.ArchiveExtractor.MainForm
        f.ShowDialog(Me)
    End Sub

End Class
End Namespace
