' A form for choosing an accounts file and a movements file before an import. The constructor
' builds default paths for both from session values and resource strings. Each browse button
' replaces one path and re-runs ValidateFiles, which shows an OK or error image per file depending
' on whether it exists. The import button calls Importazione only if both files exist, and Escape
' closes the form.
Imports System.Data.Common
Imports System.IO
Imports DocumentoCommerciale
Imports DocumentoCommerciale.libFatture1
Imports ICSharpCode.SharpZipLib.BZip2
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.GZip
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Web

Namespace AccountImport3
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents btnTracciatiFiles As Button

#Region "DICHIARAZIONI COSTANTI AMBIENTALI"

    'Vettore Dichiarazione Record Tabella Temporanea Piano dei Conti
    Private _accountRows(10) As Accounting.RecordExporter.FixedCharLayoutOne
    ''' <summary>
    ''' Declared with upper bound 10, so each of these arrays holds 11 elements, indices 0 to 10.
    ''' </summary>
    Private _accountNames(10) As String
    Private _movementLines(10) As String
    ''' <summary>
    ''' Upper bound 4 gives 5 elements.
    ''' </summary>
    Private _fattureColumns(4) As String

#End Region

    Public Sub New()
        InitializeComponent()
        ' The uppercased folder prefix is kept in a field because both default paths and both
        ' dialogs' starting folders are built from it.
        _accountsFolder = UCase(SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(129642) & SessionState.AppState.SpacerTwenty)
        ' The two default paths differ only in the resource string between the prefix and
        ' ClientNote.
        txtPercorsoConti.Text = _accountsFolder & Resources2.StringTable.GetString2(129598) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(268026)
        txtPercorsoMovimenti.Text = _accountsFolder & Resources2.StringTable.GetString2(556282) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(268026)
        ' Validating here makes the status images match the default paths before the user does
        ' anything.
        ValidateFiles()
    End Sub

    Private Sub OnCloseClicked(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()


    End Sub

    Private Sub OnImportClick(sender As Object, e As EventArgs) Handles cmdImport.Click

        ' Existence is checked again at click time, since a file chosen earlier may have been
        ' moved or deleted since.
        If ValidateFiles() Then
            Importazione()
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(129500), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

    End Sub

    Private Sub OnBrowseContiClick(sender As Object, e As EventArgs) Handles cmdPercorsoConti.Click
        Dim openFileDialog As New OpenFileDialog

        ' The starting folder comes from the default path, not from the text box, so the dialog
        ' reopens in the default folder even after a file elsewhere was chosen.
        openFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(_accountsFolder & Resources2.StringTable.GetString2(129598) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(268026))

        openFileDialog.Filter = Resources2.StringTable.GetString2(556304)
        openFileDialog.Title = Resources2.StringTable.GetString2(556362)
        openFileDialog.Multiselect = False

        If openFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtPercorsoConti.Text = openFileDialog.FileName
            ValidateFiles()
        End If
    End Sub

    Private Sub OnBrowseMovimentiClick(sender As Object, e As EventArgs) Handles cmdPercorsoPrimaNota.Click
        Dim openFileDialog As New OpenFileDialog

        openFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(_accountsFolder & Resources2.StringTable.GetString2(556282) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(268026))

        openFileDialog.Filter = Resources2.StringTable.GetString2(556304)
        openFileDialog.Title = Resources2.StringTable.GetString2(556362)
        openFileDialog.Multiselect = False

        If openFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            txtPercorsoMovimenti.Text = openFileDialog.FileName
            ValidateFiles()

        End If
    End Sub

    Private Function ValidateFiles() As Boolean

        ' Starts True and any missing file sets it False; both checks always run so both image
        ' pairs are updated.
        Dim iSelezioneCorretta = True

        If System.IO.File.Exists(txtPercorsoConti.Text) = True Then

            imageContiOK.Visible = True
            imageContiError.Visible = False
        Else

            iSelezioneCorretta = False
            imageContiError.Visible = True
            imageContiOK.Visible = False


        End If


        If System.IO.File.Exists(txtPercorsoMovimenti.Text) = True Then
            ImageFattureOK.Visible = True
            imageFattureError.Visible = False

        Else

            iSelezioneCorretta = False
            imageFattureError.Visible = True
            ImageFattureOK.Visible = False

        End If
        ' Refresh repaints at once so the images change before any message box or import work
        ' follows.
        Me.Refresh()
        Return iSelezioneCorretta
    End Function

    Private Sub OnKeyPressFilter(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Character code 27 is Escape.
        If KeyAscii = 27 Then Me.Close()

        e.KeyChar = Chr(KeyAscii)

        ' A key with character code 0 is marked handled so it goes no further.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
End Namespace
