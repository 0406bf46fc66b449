Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>A flag field is on unless it is blank or starts with "0", "N" or "F".</summary>
    Public Function IsFlagOn(ByVal p1 As String) As Boolean
        Dim t As String = UCase(Trim(p1 & ""))
        Return t <> "" AndAlso "0NF".IndexOf(t(0)) < 0
    End Function
End Module
End Namespace
