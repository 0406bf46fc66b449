' Stand-in for the licence dialog LicensingMAIN of the licensing client library (namespaces
' Licensing, Licensing.Net, Licensing.Net.Client), which no registry serves. It asks for the
' activation key and keeps it in the client's settings file; like any licence-server stand-in it
' refuses every key, so pubIsActivationValid stays False.
Imports System.IO

Public Class LicensingMAIN
    Inherits Form

    ''' <summary>True only when the licence server accepted the key; the stand-in never does.</summary>
    Public pubIsActivationValid As Boolean
    Public ReadOnly settings As New LicenseSettings()

    Friend ReadOnly txtKey As New TextBox With {.Left = 12, .Top = 34, .Width = 360}
    Friend ReadOnly btnOK As New Button With {.Text = "OK", .Left = 216, .Top = 96, .Width = 75}
    Friend ReadOnly btnCancel As New Button With {.Text = "Cancel", .Left = 297, .Top = 96, .Width = 75, .DialogResult = DialogResult.Cancel}
    Friend ReadOnly lblStatus As New Label With {.Left = 12, .Top = 64, .Width = 360}

    Public Sub New()
        Text = "Licence activation"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(384, 132)
        Controls.AddRange(New Control() {New Label With {.Text = "Activation key", .Left = 12, .Top = 12, .Width = 360}, txtKey, lblStatus, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        txtKey.Text = settings.Key
        AddHandler btnOK.Click, AddressOf OnOK
    End Sub

    Private Sub OnOK(sender As Object, e As EventArgs)
        settings.Key = txtKey.Text.Trim()
        settings.Save()
        pubIsActivationValid = Activate(settings.Key)
        lblStatus.Text = If(pubIsActivationValid, "", "Activation refused")
        DialogResult = If(pubIsActivationValid, DialogResult.OK, DialogResult.Abort)
    End Sub

    ''' <summary>Asks the licence server about the key. There is no server behind the
    ''' stand-in, so every key is refused.</summary>
    Public Function Activate(key As String) As Boolean
        Return False
    End Function
End Class

''' <summary>The client's settings file (the activation key last entered).</summary>
Public Class LicenseSettings
    Public Key As String = ""
    Public ReadOnly FilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Licensing", "licence.settings")

    Public Sub New()
        If File.Exists(FilePath) Then Key = File.ReadAllText(FilePath).Trim()
    End Sub

    Public Sub Save()
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        File.WriteAllText(FilePath, Key)
    End Sub

    Public Sub DeleteSettingFile()
        If File.Exists(FilePath) Then File.Delete(FilePath)
        Key = ""
    End Sub
End Class
