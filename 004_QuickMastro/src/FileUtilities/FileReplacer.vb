' Overwrites a target file with a source file, then deletes a companion file derived from the
' target's name, reporting problems in message boxes.
Namespace FileUtilities
Module FileReplacer
    Public Sub ReplaceFile(ByVal sourcePath As String, ByVal targetPath As String, ByVal reserved As String)
        On Error GoTo ErrorHandler
        If Dir(sourcePath) <> "" Then
            System.IO.File.Copy(sourcePath, targetPath, True)
        Else
            ' A missing source is only reported; the companion deletion below still runs.
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90264) & sourcePath & Resources2.StringTable.GetString2(153056), vbCritical, Resources2.StringTable.GetString2(1720))
        End If
        Dim Str As String
        ' Paths shorter than four characters make Mid fail, landing in ErrorHandler.
        Str = Mid(targetPath, 1, Len(targetPath) - 4) & Resources2.StringTable.GetString2(177568)
        If Dir(Str) <> "" Then Kill(Str)
        Exit Sub
ErrorHandler:
        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1279330) & sourcePath & Resources2.StringTable.GetString2(13780) & targetPath, vbCritical, Resources2.StringTable.GetString2(1720))
    End Sub
End Module
End Namespace
