Namespace Formatting
Partial Module AmountFormatter
    ''' <summary>Text of a cell of ContributorForm's export rows: the value without the sign space
    ''' Str puts before a non-negative number and without padding ("Str(12.5)" gives "12.5").</summary>
    Public Function FormatCell(ByVal value As String) As String
        Return Trim(value)
    End Function
End Module
End Namespace
