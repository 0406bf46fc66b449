Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>Text fit for an XML document or a fixed-width field: characters XML cannot carry
    ''' (control characters but tab, CR and LF) are dropped, and leading/trailing spaces trimmed.</summary>
    Public Function CleanString(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return New String(text.Where(Function(c) Xml.XmlConvert.IsXmlChar(c) AndAlso (AscW(c) >= 32 OrElse c = vbTab OrElse c = vbCr OrElse c = vbLf)).ToArray()).Trim()
    End Function

    ''' <summary>True when value, trimmed, is one or more digits 0-9 and nothing else.</summary>
    Public Function EsSoloNumero(ByVal value As Object) As Boolean
        Dim s As String = Trim(CStr(If(value, "")))
        Return s <> "" AndAlso s.All(Function(c) c >= "0"c AndAlso c <= "9"c)
    End Function

    ''' <summary>Number of decimal digits value needs (22.5 gives 1, 1.2345 gives 4, 7 gives 0).</summary>
    Public Function NumeroDecimali(ByVal value As Double) As Integer
        Dim s As String = CDec(value).ToString(Globalization.CultureInfo.InvariantCulture)
        Dim p As Integer = s.IndexOf("."c)
        Return If(p < 0, 0, s.Length - p - 1)
    End Function
End Module
End Namespace
