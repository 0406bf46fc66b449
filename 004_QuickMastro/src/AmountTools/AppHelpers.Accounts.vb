Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' Text fit for a stored description: each character below Asc 32 or above 206 becomes "_",
    ''' then the text is trimmed (the rule of ReceiptExport's CleanText).
    ''' </summary>
    Public Function CleanText(ByVal source As String) As String
        Dim result As String = If(source, "")
        For position As Integer = 1 To Len(result)
            Dim code As Integer = Asc(Mid(result, position, 1))
            If code < 32 Or code > 206 Then Mid(result, position, 1) = "_"
        Next
        Return Trim(result)
    End Function

    ''' <summary>
    ''' A value put between the quotes of an xBase query: xBase text literals have no escape, so
    ''' quote characters, which would end the literal, are dropped.
    ''' </summary>
    Public Function EscapeQueryValue(ByVal value As String) As String
        Return If(value, "").Replace("'", "").Replace("""", "")
    End Function
End Module
End Namespace
