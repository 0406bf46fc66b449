' Swaps control characters and quote marks in text for a character from the string table, then
' trims spaces.
Imports Resources2.StringTable

Namespace OrderImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    Public Function SanitizeText(a As String) As String
        Dim i, s As Object
        s = a
        For i = 1 To Len(a)
            ' Codes 34 and 39 are double and single quotes; each swap is in place, one character.
            If Asc(Mid$(a, i, 1)) < 32 Or Asc(Mid$(a, i, 1)) = 34 Or Asc(Mid$(a, i, 1)) = 39 Then Mid(s, i, 1) = GetString2(&H1E0)
        Next
        SanitizeText = Trim$(CStr(s))
    End Function

End Class
End Namespace
