Namespace QuickMastro
Partial Public Class frm_ETS_Configura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any result but OK, Cancel included, empties the field and drops the previous selection.
    ''' </summary>
    Private Sub BrowseFileClick(sender As Object, e As MouseEventArgs)

        'finestra di selezione file
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.Filter = "File Ricette|*.xml"
        openFileDialog1.Title = "Apri il file delle ricette"
        openFileDialog1.Multiselect = False

        'cerco il file
        Dim result As DialogResult = openFileDialog1.ShowDialog()

        'se è stato trovato lo carico
        If result = System.Windows.Forms.DialogResult.OK Then
            Dim FILE As String = openFileDialog1.FileName

            'carico il percorso del file all'interno delle opzioni
            txtModRicSel.Text = FILE

        Else : txtModRicSel.Text = ""

        End If

    End Sub

    Private Sub CloseFormClick(sender As Object, e As MouseEventArgs)

        'esco senza apportare modifiche
        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Escape arrives here as a character, so its key code is compared as a char; hiding keeps the
    ''' form for reuse.
    ''' </summary>
    Private Sub CloseOnEscapeKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'se premo ESC esco senza apportare modifiche
        If e.KeyChar = ChrW(Keys.Escape) Then Me.Visible = False

    End Sub
End Class
End Namespace
