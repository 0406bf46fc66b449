Imports System.IO

Namespace App.Deployment
''' <summary>
''' Deployment of the data files (App.Deployment.FileDeployer, missing from the first commit): only
''' what the built callers use.
''' </summary>
Public Module FileDeployer
    ''' <summary>
    ''' Copies the data files shipped in the install folder (DatabaseSetup.SetupInstaller.InstallFolder)
    ''' into the data folder AppState.SearchScope; existing files are kept unless overwrite is True.
    ''' Returns the number of files copied.
    ''' </summary>
    Public Function CopyDataFiles(overwrite As Boolean) As Integer
        Dim source As String = DatabaseSetup.SetupInstaller.InstallFolder
        Dim target As String = SessionState.AppState.SearchScope
        If String.IsNullOrEmpty(source) OrElse String.IsNullOrEmpty(target) OrElse Not Directory.Exists(source) Then Return 0
        Directory.CreateDirectory(target)
        Dim copied As Integer = 0
        For Each f As String In Directory.GetFiles(source)
            Dim dest As String = Path.Combine(target, Path.GetFileName(f))
            If overwrite OrElse Not File.Exists(dest) Then
                File.Copy(f, dest, True)
                copied += 1
            End If
        Next
        Return copied
    End Function
End Module
End Namespace
