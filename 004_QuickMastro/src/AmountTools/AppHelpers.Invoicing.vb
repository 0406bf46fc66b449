Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>Checks an Italian fiscal code (16 characters with its check letter, or 11 digits as a VAT number).
    ''' Returns "" when it is accepted, else the message to show.</summary>
    Public Function CheckFiscalCode(ByVal code As String) As String
        Dim cf As String = UCase(Trim(code))
        If cf = "" Then Return ""
        If cf.Length = 11 AndAlso IsNumeric(cf) Then Return If(CheckVatNumber(cf, "IT") = 0, "", "Codice fiscale numerico non valido.")
        If cf.Length <> 16 OrElse Not System.Text.RegularExpressions.Regex.IsMatch(cf, "^[A-Z0-9]{16}$") Then Return "Il codice fiscale deve avere 16 caratteri alfanumerici."
        Dim odd() As Integer = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}
        Dim sum As Integer = 0
        For i As Integer = 0 To 14
            Dim c As Char = cf(i)
            Dim v As Integer = If(Char.IsDigit(c), AscW(c) - 48, AscW(c) - 65)
            sum += If(i Mod 2 = 0, odd(v), v)
        Next
        If ChrW(65 + sum Mod 26) <> cf(15) Then Return "Il carattere di controllo del codice fiscale non è corretto."
        Return ""
    End Function

    ''' <summary>Checks a VAT number of the given country: Italian numbers (11 digits) by their check digit,
    ''' other countries by being non-empty. Returns 0 when it is accepted, 1 for a wrong length or
    ''' character, 2 for a wrong check digit.</summary>
    Public Function CheckVatNumber(ByVal number As String, ByVal country As String) As Integer
        Dim pi As String = Trim(number)
        If UCase(Trim(country)) <> "IT" Then Return If(pi = "", 1, 0)
        If pi.Length <> 11 OrElse Not System.Text.RegularExpressions.Regex.IsMatch(pi, "^[0-9]{11}$") Then Return 1
        Dim sum As Integer = 0
        For i As Integer = 0 To 9
            Dim d As Integer = AscW(pi(i)) - 48
            If i Mod 2 = 1 Then d *= 2 : If d > 9 Then d -= 9
            sum += d
        Next
        Return If((10 - sum Mod 10) Mod 10 = AscW(pi(10)) - 48, 0, 2)
    End Function

    ''' <summary>Opens a file with the program the system associates with it: the first path when given, else the second.</summary>
    Public Sub ShellOpen(ByVal path As String, ByVal fallbackPath As String)
        Dim target As String = If(Trim(path) <> "", Trim(path), Trim(fallbackPath))
        If target = "" OrElse Not (IO.File.Exists(target) OrElse target.Contains("://")) Then
            QuickMastro.MsgBoxOverrides.MsgBox("File non trovato: " & target, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        Process.Start(New ProcessStartInfo(target) With {.UseShellExecute = True})
    End Sub

    ''' <summary>Stores an attachment: copies source over target; an empty source removes the stored target.</summary>
    Public Sub CopyFiles(ByVal source As String, ByVal target As String)
        If Trim(target) = "" Then Exit Sub
        If Trim(source) = "" Then
            If IO.File.Exists(target) Then IO.File.Delete(target)
        ElseIf Not String.Equals(IO.Path.GetFullPath(source), IO.Path.GetFullPath(target), StringComparison.OrdinalIgnoreCase) Then
            IO.File.Copy(source, target, True)
        End If
    End Sub

    ''' <summary>Tidies typed e-mail text: trims it, drops inner blanks and makes "," separators ";".</summary>
    Public Function funAdj(ByVal text As String) As String
        Return Trim(text).Replace(" ", "").Replace(",", ";")
    End Function

    ''' <summary>Lower-cases a ";"-separated list of addresses and warns about any that is not name@domain.tld.</summary>
    Public Function NowCheckMail(ByVal text As String) As String
        Dim result As String = LCase(text)
        For Each address As String In result.Split(";"c)
            If address <> "" AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(address, "^[^@]+@[^@]+\.[a-z]{2,}$") Then
                QuickMastro.MsgBoxOverrides.MsgBox("Indirizzo e-mail non valido: " & address, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            End If
        Next
        Return result
    End Function
End Module
End Namespace
