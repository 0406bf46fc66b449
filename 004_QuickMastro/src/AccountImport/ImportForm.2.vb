' Lets the user choose an accounts file and an invoices file for import, along with a register
' chosen from a combo box. On load, both path boxes are pre-filled from a base path built out of
' session state and resource strings. Each browse button opens the shared file dialog in that same
' default folder. Every change and the import button go through ValidatePaths, which checks both
' files and switches the OK/error icons. The import runs only when both files exist.
Namespace AccountImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form


    Private Sub OnExitClick(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Both checks always run, even after the first fails, so each file's icons reflect its own
    ''' state. The result is True only if Dir finds both files; Dir returns an empty string when
    ''' nothing matches.
    ''' </summary>
    Private Function ValidatePaths() As Boolean
        Dim bTuttoOk As Boolean = True
        If Dir(txtPercorsoConti.Text, FileAttribute.Normal) <> "" Then
            Me.imageContiOK.Visible = True
            Me.imageContiError.Visible = False

        Else
            bTuttoOk = False
            Me.imageContiError.Visible = True
            Me.imageContiOK.Visible = False

        End If

        If Dir(txtPercorsoFatture.Text, FileAttribute.Normal) <> "" Then
            Me.ImageFattureOK.Visible = True
            Me.imageFattureError.Visible = False
        Else
            bTuttoOk = False
            Me.imageFattureError.Visible = True
            Me.ImageFattureOK.Visible = False

        End If

        Return bTuttoOk

    End Function

    Private Sub OnImportClick(sender As Object, e As EventArgs) Handles cmdImport.Click

        ' Importazione is reached only when both paths point to existing files; otherwise an
        ' information message box is shown.
        If ValidatePaths() Then
            'chiamo la funzione di gestione dell'import
            Importazione()

        Else
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(129500), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

        End If

    End Sub

    Private Sub OnBrowseContiClick(sender As Object, e As EventArgs) Handles cmdPercorsoConti.Click


        Me.FileDialog.InitialDirectory = Me._basePath + Resources2.StringTable.GetString2(129598) + SessionState.AppState.ClientNote + Resources2.StringTable.GetString2(129612)
        Me.FileDialog.Filter = Resources2.StringTable.GetString2(45016)
        ' The text box changes only when the dialog returns OK, but validation below still runs
        ' after a cancel.
        If Me.FileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then txtPercorsoConti.Text = Me.FileDialog.FileName


        ' Verifico che il file ci sia
        ValidatePaths()
    End Sub

    Private Sub OnBrowseFattureClick(sender As Object, e As EventArgs) Handles cmdPercorsoFatture.Click

        Me.FileDialog.InitialDirectory = Me._basePath + Resources2.StringTable.GetString2(129624) + SessionState.AppState.ClientNote + Resources2.StringTable.GetString2(129612)
        Me.FileDialog.Filter = Resources2.StringTable.GetString2(45016)
        If Me.FileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then txtPercorsoFatture.Text = Me.FileDialog.FileName
        ' Verifico che il file ci sia

        ValidatePaths()
    End Sub

    Private Sub OnFormKeyPress(sender As Object, c As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim Maiusc As Short = CShort(Asc(c.KeyChar))
        ' Escape has character code 27, which matches Keys.Escape, so pressing it closes the form.
        If Maiusc = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
        c.KeyChar = Chr(Maiusc)
        ' A zero character is marked handled, so the control does not process it further.
        If Maiusc = 0 Then
            c.Handled = True
        End If

    End Sub


    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load


        ' The whole base path is upper-cased, and both the default paths and the browse dialogs'
        ' starting folders reuse it.
        _basePath = UCase(SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Resources2.StringTable.GetString2(129642) + SessionState.AppState.SpacerTwenty)

        txtPercorsoConti.Text = _basePath + Resources2.StringTable.GetString2(129598) + SessionState.AppState.ClientNote + Resources2.StringTable.GetString2(129612)
        txtPercorsoFatture.Text = _basePath + Resources2.StringTable.GetString2(129624) + SessionState.AppState.ClientNote + Resources2.StringTable.GetString2(129612)

        cmbRegistro.Items.Clear()
        cmbRegistro.Items.Add(Resources2.StringTable.GetString2(16796))
        cmbRegistro.Items.Add(Resources2.StringTable.GetString2(16802))
        cmbRegistro.Items.Add(Resources2.StringTable.GetString2(46092))
        cmbRegistro.Items.Add(Resources2.StringTable.GetString2(44972))

        ' Selecting index 0 starts the form with the first of the four registers chosen.
        Me.cmbRegistro.SelectedIndex = 0
        ' Runs at load so the icons show whether the pre-filled default files already exist.
        ValidatePaths()


    End Sub


End Class
End Namespace
