Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>True for a member code as the ETS screens store it: digits only ("000000042").</summary>
    Public Function IsCodiceAnagrafica(code As String) As Boolean
        Dim s As String = Trim(If(code, ""))
        Return s <> "" AndAlso s.All(AddressOf Char.IsDigit)
    End Function
End Module
End Namespace
