Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>The first run of digits in text ("TD01" gives "01"); "" when it has none.</summary>
    Public Function ExtractNumericGroup(ByVal text As String) As String
        Return System.Text.RegularExpressions.Regex.Match(If(text, ""), "\d+").Value
    End Function
End Module
End Namespace
