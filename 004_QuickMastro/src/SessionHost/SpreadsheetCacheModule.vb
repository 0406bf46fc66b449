' Keeps spreadsheet workbooks in named memory-mapped files, one entry per file name, so they can
' be loaded, replaced and exported without rereading disk. OpenFile copies a file's bytes into a
' fresh map and parses them, StoreFile serializes a workbook as XLS into a map, and GetFile parses
' a mapped entry into a new ExcelFile or falls back to OpenFile under basePath. All of them share
' the mappedFiles dictionary, and each replacement disposes the old view and map before creating a
' new one under the same name. ExportAllFiles writes the mapped bytes to disk, and ReleaseAll
' disposes every entry.
Imports System.IO.MemoryMappedFiles

Imports GemBox.Spreadsheet

Namespace SessionHost
Module SpreadsheetCacheModule

    ''' <summary>
    ''' Holds no cache until a MappedSpreadsheetCache is assigned to it.
    ''' </summary>
    Public Instance As MappedSpreadsheetCache = Nothing

    Public Class MappedSpreadsheetCache
        ''' <summary>
        ''' Keyed by file name only, so "a\x.xls" and "b\x.xls" share one entry; each map is paired
        ''' with its view, and they are disposed together, view first.
        ''' </summary>
        Private mappedFiles As Dictionary(Of String, Tuple(Of MemoryMappedFile, MemoryMappedViewAccessor))
        Dim basePath As String = ""
        Public Sub New(ByVal path As String)
            basePath = System.IO.Path.GetFullPath(path)
            ' The license is set here, before any ExcelFile is created or loaded by this class.
            SpreadsheetInfo.SetLicense(CsvSupport.ExcelExport.LicenseKey)
            mappedFiles = New Dictionary(Of String, Tuple(Of MemoryMappedFile, MemoryMappedViewAccessor))()
        End Sub

        ''' <summary>
        ''' Reads from the given path but stores the bytes under the file name alone. The format
        ''' follows the extension: ".XLSX" matches case-insensitively, and any other extension loads
        ''' as XLS.
        ''' </summary>
        Public Function OpenFile(ByVal path As String) As ExcelFile
            Dim content As Byte() = System.IO.File.ReadAllBytes(path)
            Dim fileName As String = System.IO.Path.GetFileName(path)
            ' The named map is sized 1024 bytes larger than the content, but the view covers only
            ' the content; a 20,000-byte file gets a 21,024-byte map. A map already held under
            ' this name is disposed first, so CreateNew can reuse the name.
            If mappedFiles.ContainsKey(fileName) Then
                mappedFiles(fileName).Item2.Dispose()
                mappedFiles(fileName).Item1.Dispose()
            End If
            Dim mappedFile As MemoryMappedFile = MemoryMappedFile.CreateNew(fileName, CLng(content.Length + 1024))
            Dim accessor As MemoryMappedViewAccessor = mappedFile.CreateViewAccessor(0, content.Length)
            accessor.WriteArray(Of Byte)(0, content, 0, content.Length)
            If accessor IsNot Nothing Then
                mappedFiles(fileName) = Tuple.Create(Of MemoryMappedFile, MemoryMappedViewAccessor)(mappedFile, accessor)
            End If
            ' The bytes are read back from the view, not taken from content, so the workbook is
            ' parsed from what the map actually holds.
            Dim buffer As Byte() = New Byte(accessor.Capacity - 1) {}
            accessor.ReadArray(0, buffer, 0, buffer.Length)
            Dim workbook As ExcelFile = New ExcelFile()

            Using stream = New IO.MemoryStream(buffer, 0, buffer.Length, False)
                stream.Position = 0
                Try
                    workbook = ExcelFile.Load(stream, If(System.IO.Path.GetExtension(path).Equals(".xlsx", StringComparison.OrdinalIgnoreCase), CType(LoadOptions.XlsxDefault, LoadOptions), LoadOptions.XlsDefault))
                Catch ex As Exception
                    ' On a load failure the bytes stay mapped, and the empty workbook created
                    ' above is returned instead.
                    Console.WriteLine("   ✗ Errore caricamento: " & ex.Message)
                End Try
            End Using

            Return workbook
        End Function

        Public Function CreateFile(ByVal path As String) As ExcelFile
            Dim workbook As ExcelFile = New ExcelFile()
            ' The empty workbook is written to disk first because OpenFile only maps bytes that
            ' exist as a file.
            workbook.Save(path)
            Return OpenFile(path)
        End Function

        Public Function GetFile(ByVal path As String, Optional ByVal allowMissing As Boolean = False) As ExcelFile
            ' On a miss, a file under basePath is loaded through OpenFile, which also maps it, so
            ' the next call for that name is served from memory.
            path = System.IO.Path.GetFileName(path)
            If Not mappedFiles.ContainsKey(path) Then
                If System.IO.File.Exists(System.IO.Path.Combine(basePath, path)) Then
                    Return OpenFile(System.IO.Path.Combine(basePath, path))
                End If

                If Not allowMissing Then
                    Throw New System.IO.FileNotFoundException("File non trovato in memoria: " & path)
                End If

                Return Nothing
            End If

            Dim workbook As ExcelFile = New ExcelFile()
            Dim accessor As MemoryMappedViewAccessor = mappedFiles(path).Item2
            Dim buffer As Byte() = New Byte(accessor.Capacity - 1) {}
            accessor.ReadArray(0, buffer, 0, buffer.Length)

            ' OpenFile keeps an .xlsx file's own (zip, "PK") bytes; StoreFile always stores XLS.
            Using stream = New IO.MemoryStream(buffer)
                stream.Position = 0
                workbook = ExcelFile.Load(stream, If(buffer.Length > 1 AndAlso buffer(0) = &H50 AndAlso buffer(1) = &H4B, CType(LoadOptions.XlsxDefault, LoadOptions), LoadOptions.XlsDefault))
            End Using

            Return workbook
        End Function

        Public Sub StoreFile(ByVal path As String, ByVal workbook As ExcelFile)
            path = System.IO.Path.GetFileName(path)
            Dim stream As IO.MemoryStream = New IO.MemoryStream()
            ' Always XLS, so storing over an entry opened from .xlsx replaces its zip bytes and
            ' GetFile's signature check then picks XLS.
            workbook.Save(stream, SaveOptions.XlsDefault)
            Dim content As Byte() = stream.ToArray()

            If mappedFiles.ContainsKey(path) Then
                mappedFiles(path).Item2.Dispose()
                mappedFiles(path).Item1.Dispose()
            End If

            Dim mappedFile As MemoryMappedFile = MemoryMappedFile.CreateNew(path, CLng(content.Length + 1024))
            Dim accessor As MemoryMappedViewAccessor = mappedFile.CreateViewAccessor(0, content.Length)
            accessor.WriteArray(Of Byte)(0, content, 0, content.Length)
            mappedFiles(path) = Tuple.Create(Of MemoryMappedFile, MemoryMappedViewAccessor)(mappedFile, accessor)
            Console.WriteLine("📊 File Excel aggiunto a memoria: " & path & " (in formato XLS)")
        End Sub

        Public Sub ExportAllFiles(ByVal folder As String)
            ' A blank or all-space folder falls back to basePath.
            If folder.Trim() = "" Then
                folder = basePath
            End If

            If Not System.IO.Directory.Exists(folder) Then
                System.IO.Directory.CreateDirectory(folder)
            End If

            For Each key In mappedFiles.Keys
                ' "report.xlsx" becomes "report.xls"; String.Replace is case-sensitive, so
                ' "REPORT.XLSX" keeps its name.
                Dim targetPath As String = System.IO.Path.Combine(folder, key.Replace(".xlsx", ".xls"))
                Dim accessor As MemoryMappedViewAccessor = mappedFiles(key).Item2
                Dim buffer As Byte() = New Byte(accessor.Capacity - 1) {}
                accessor.ReadArray(0, buffer, 0, buffer.Length)
                ' The raw mapped bytes are written as they are, replacing any existing file of
                ' that name.
                System.IO.File.WriteAllBytes(targetPath, buffer)
            Next

            Console.WriteLine("💾 File Excel salvati in: " & folder)
        End Sub

        Public Sub ReleaseAll()
            For Each entry In mappedFiles.Values
                entry.Item2.Dispose()
                entry.Item1.Dispose()
            Next

            ' After clearing, Contains returns False and GetFile falls back to files under
            ' basePath.
            mappedFiles.Clear()
        End Sub

        Public Function Contains(ByVal path As String) As Boolean
            path = System.IO.Path.GetFileName(path)
            Return mappedFiles.ContainsKey(path)
        End Function

    End Class
End Module

End Namespace
