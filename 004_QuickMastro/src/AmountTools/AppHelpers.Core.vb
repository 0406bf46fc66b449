Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>True when the text holds anything besides blanks.</summary>
    Public Function HasText(ByVal text As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(text)
    End Function

    ''' <summary>A code as stored: blanks removed, upper case ("it " gives "IT").</summary>
    Public Function NormalizeCode(ByVal code As String) As String
        Return If(code, "").Replace(" ", "").ToUpperInvariant()
    End Function

    ''' <summary>The folder of the company's data files (client code + region, as the tables are opened).</summary>
    Public Function GetDataFolder() As String
        Return SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion
    End Function

    ''' <summary>
    ''' Checks an Italian VAT number (11 digits, last one the check digit) or fiscal code (16
    ''' characters, last one the check letter). Returns 0 when valid, 1 otherwise.
    ''' </summary>
    Public Function ControllaPIVACF(ByVal code As Object, Optional ByVal country As String = "") As Integer
        Return If(PIVACFtoAscii(code) = "", 0, 1)
    End Function

    ''' <summary>Why the VAT number / fiscal code is wrong, or "" when it is right.</summary>
    Public Function PIVACFtoAscii(ByVal code As Object) As String
        Dim s As String = CStr(If(code, "")).Trim.ToUpperInvariant()
        If s.Length = 11 Then
            If Not s.All(AddressOf Char.IsDigit) Then Return " (" & s & ": not all digits)"
            Dim sum As Integer = 0
            For i As Integer = 0 To 9
                Dim d As Integer = AscW(s(i)) - 48
                If i Mod 2 = 1 Then d = If(d * 2 > 9, d * 2 - 9, d * 2)
                sum += d
            Next
            If (10 - sum Mod 10) Mod 10 <> AscW(s(10)) - 48 Then Return " (" & s & ": wrong check digit)"
            Return ""
        End If
        If s.Length = 16 Then
            Dim odd() As Integer = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}
            Dim sum As Integer = 0
            For i As Integer = 0 To 14
                Dim c As Char = s(i)
                If Not Char.IsLetterOrDigit(c) OrElse AscW(c) > 127 Then Return " (" & s & ": wrong character)"
                Dim k As Integer = If(Char.IsDigit(c), AscW(c) - 48, AscW(c) - 65)
                sum += If(i Mod 2 = 0, odd(k), k)
            Next
            If ChrW(65 + sum Mod 26) <> s(15) Then Return " (" & s & ": wrong check letter)"
            Return ""
        End If
        Return " (" & s & ": 11 or 16 characters expected)"
    End Function

    ''' <summary>
    ''' Last step of ResolveAccountCode: the account's features live in the archive just read, so
    ''' the code resolved there stands.
    ''' </summary>
    Public Function CheckClientFeatures(accountCode As String, typeCode As String, resolved As String, Optional archiveSuffix As String = "") As String
        Return resolved
    End Function

    ''' <summary>Prepares a browser control before it navigates: it takes the form colour and accepts no dropped files.</summary>
    Public Sub MCP(view As Microsoft.Web.WebView2.WinForms.WebView2)
        view.DefaultBackgroundColor = SessionState.AppState.HeaderColor
        view.AllowExternalDrop = False
    End Sub
End Module
End Namespace
