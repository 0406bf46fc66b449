' Stand-in for the licence dialog LicensingMAIN of the licensing client library (namespaces
' Licensing, Licensing.Net, Licensing.Net.Client), which no registry serves, and for the client's
' settings (AppSettings, SX). It asks for the activation key and keeps it in the client's settings
' file; like any licence-server stand-in it refuses every key, so pubIsActivationValid stays False.
Imports System.IO
Imports System.Collections.Generic
Imports System.Linq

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

''' <summary>The client's settings file: one "name=value" line per setting (the activation key
''' last entered, and what the licence server sent, which the stand-in never receives).</summary>
Public Class LicenseSettings
    Public ReadOnly FilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Licensing", "licence.settings")
    Private ReadOnly _values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        Load()
    End Sub

    Public Sub Load()
        _values.Clear()
        If Not File.Exists(FilePath) Then Exit Sub
        For Each line As String In File.ReadAllLines(FilePath)
            Dim eq As Integer = line.IndexOf("="c)
            If eq > 0 Then _values(line.Substring(0, eq)) = line.Substring(eq + 1)
        Next
    End Sub

    ''' <summary>The stored value, or "" when the setting is not there.</summary>
    Public Function GetProperty(ByVal name As String) As String
        Dim value As String = Nothing
        Return If(_values.TryGetValue(name, value), value, "")
    End Function

    Public Sub SetProperty(ByVal name As String, ByVal value As String)
        _values(name) = value
    End Sub

    Public Property Key As String
        Get
            Return GetProperty("key")
        End Get
        Set(value As String)
            SetProperty("key", value)
        End Set
    End Property

    Public Sub Save()
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        File.WriteAllLines(FilePath, _values.Select(Function(kv) kv.Key & "=" & kv.Value).ToArray())
    End Sub

    Public Sub DeleteSettingFile()
        If File.Exists(FilePath) Then File.Delete(FilePath)
        _values.Clear()
    End Sub
End Class

''' <summary>The client's settings as the program reads them (New, Load, GetProperty).</summary>
Public Class AppSettings
    Inherits LicenseSettings
End Class

''' <summary>Names of the client's settings.</summary>
Public NotInheritable Class SX
    ''' <summary>The licence holder's name.</summary>
    Public Const CL_LICENCE As String = "CL_LICENCE"
End Class
