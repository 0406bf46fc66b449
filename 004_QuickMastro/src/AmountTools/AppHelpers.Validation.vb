Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' Checks a fiscal code: 16 characters (letters/digits, last one the check letter) or an
    ''' 11-digit VAT number (last digit the check digit). Returns "" when valid, else what is wrong.
    ''' </summary>
    Public Function ValidateCode(ByVal code As String) As String
        Dim c As String = If(code, "").Trim().ToUpperInvariant()
        If c.Length = 11 AndAlso c.All(AddressOf Char.IsDigit) Then
            Dim s As Integer = 0
            For i As Integer = 0 To 9
                Dim d As Integer = AscW(c(i)) - 48
                If i Mod 2 = 1 Then d = If(d * 2 > 9, d * 2 - 9, d * 2)
                s += d
            Next
            Return If((10 - s Mod 10) Mod 10 = AscW(c(10)) - 48, "", "check digit")
        End If
        If c.Length <> 16 OrElse Not c.All(Function(ch) Char.IsLetterOrDigit(ch) AndAlso AscW(ch) < 128) Then Return "length"
        Dim odd() As Integer = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}
        Dim t As Integer = 0
        For i As Integer = 0 To 14
            Dim v As Integer = If(Char.IsDigit(c(i)), AscW(c(i)) - 48, AscW(c(i)) - 65)
            t += If(i Mod 2 = 0, odd(v), v)
        Next
        Return If(ChrW(65 + t Mod 26) = c(15), "", "check character")
    End Function
    ''' <summary>The text with each character a file name may not hold turned into "_" (used in a proposed export file name).</summary>
    Public Function CleanFileName(ByVal name As String) As String
        Dim result As String = If(name, "").Trim()
        For Each c As Char In IO.Path.GetInvalidFileNameChars().Concat({"\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c})
            result = result.Replace(c, "_"c)
        Next
        Return result
    End Function
End Module
End Namespace
