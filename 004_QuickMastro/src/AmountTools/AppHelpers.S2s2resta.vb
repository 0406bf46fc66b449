Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' Seek key of a code that an invoice grid's rate column carries as 500 + code: the code
    ''' number as text, the way the code field holds it (3 gives "3", 12.5 gives "12.5").
    ''' </summary>
    Public Function MyPutKey_ConV2_1(ByVal code As Decimal) As String
        Return Trim(Str(code))
    End Function
End Module
End Namespace
