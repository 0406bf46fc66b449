' Written from its callers (the e-invoice supplies and the SDI outcome files): zip archives made
' from and read into lists of files.
Imports System.IO
Imports System.IO.Compression

Namespace QuickMastro
Public Class cls_ZIP
    ''' <summary>A file to put in an archive: sSrcFileName is stored under the name sEntityName;
    ''' the rest tells the caller which supply and invoice it belongs to.</summary>
    Public Class strctFiles
        Public sSrcFileName As String = ""
        Public sEntityName As String = ""
        Public sIDFORNI As String = ""
        Public sNprogUni As String = ""
        Public sNumDoc As String = ""
    End Class

    ''' <summary>An entry of an archive: its name, and where it was extracted ("" when only listed).</summary>
    Public Class strctFilesReturn
        Public sFileName As String = ""
        Public sURLFileName As String = ""
    End Class

    ''' <summary>Writes zipPath (replacing it) with one entry per file.</summary>
    Public Sub CreateZip(zipPath As String, files As List(Of strctFiles))
        If File.Exists(zipPath) Then File.Delete(zipPath)
        Using z = ZipFile.Open(zipPath, ZipArchiveMode.Create)
            For Each f In files
                z.CreateEntryFromFile(f.sSrcFileName, If(f.sEntityName <> "", f.sEntityName, Path.GetFileName(f.sSrcFileName)))
            Next
        End Using
    End Sub

    ''' <summary>The file entries of zipPath; with extract True each is also written to a new
    ''' folder under the temporary folder, its path in sURLFileName.</summary>
    Public Function Unzip(zipPath As String, Optional extract As Boolean = False) As List(Of strctFilesReturn)
        Dim result As New List(Of strctFilesReturn)
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(zipPath) & "_" & Guid.NewGuid().ToString("N"))
        Using z = ZipFile.OpenRead(zipPath)
            For Each e In z.Entries
                If e.Name = "" Then Continue For
                Dim r As New strctFilesReturn With {.sFileName = e.Name}
                If extract Then
                    Directory.CreateDirectory(folder)
                    r.sURLFileName = Path.Combine(folder, e.Name)
                    e.ExtractToFile(r.sURLFileName, True)
                End If
                result.Add(r)
            Next
        End Using
        Return result
    End Function
End Class
End Namespace
