' Builds an Italian fiscal code (written from its callers in frm_ETS_AltriDonatori, frm_ETS_Soci and
' frm_ETS_Tesserati, the class having been lost): surname and name letters, year, month letter, day
' (+40 for women), the birthplace's cadastral code and the check letter.
Namespace QuickMastro
Public Class ClassCodiceFiscale
    ''' <summary>sex: "M"/"F" (or words starting so); birthDate dd/MM/yyyy. The birthplace must be given as its
    ''' cadastral code (a letter and three digits) in birthTown or birthProvince: the program holds no register
    ''' of towns, so with no such code (or a bad date) the result is "".</summary>
    Public Function CreaCodiceFiscale(surname As String, name As String, sex As String, birthDate As String, birthTown As String, birthProvince As String) As String
        Dim d As Date
        If Not Date.TryParseExact(Trim(birthDate), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return ""
        Dim place As String = {UCase(Trim(birthTown)), UCase(Trim(birthProvince))}.FirstOrDefault(Function(p) p Like "[A-Z]###")
        If place Is Nothing Then Return ""
        Dim day As Integer = d.Day + If(UCase(Trim(sex)).StartsWith("F"), 40, 0)
        Dim cf As String = Letters(surname, False) & Letters(name, True) & (d.Year Mod 100).ToString("00") & "ABCDEHLMPRST"(d.Month - 1) & day.ToString("00") & place
        Return cf & CheckLetter(cf)
    End Function

    Private Shared Function Letters(text As String, isName As Boolean) As String
        Dim t As String = New String(UCase(If(text, "")).Where(Function(c) c >= "A"c AndAlso c <= "Z"c).ToArray())
        Dim cons As String = New String(t.Where(Function(c) "AEIOU".IndexOf(c) < 0).ToArray())
        Dim vow As String = New String(t.Where(Function(c) "AEIOU".IndexOf(c) >= 0).ToArray())
        If isName AndAlso cons.Length >= 4 Then Return cons(0) & cons.Substring(2, 2)
        Return (cons & vow & "XXX").Substring(0, 3)
    End Function

    Private Shared Function CheckLetter(code15 As String) As Char
        Dim odd() As Integer = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}
        Dim sum As Integer = 0
        For i As Integer = 0 To 14
            Dim v As Integer = If(Char.IsDigit(code15(i)), AscW(code15(i)) - 48, AscW(code15(i)) - 65)
            sum += If(i Mod 2 = 0, odd(v), v)
        Next
        Return ChrW(65 + sum Mod 26)
    End Function
End Class
End Namespace
