Namespace AccountLookup
''' <summary>
''' Key filter of AccountLookupForm.SearchAccounts: MatchesPrefix is the List.FindIndex predicate that finds the
''' numbering key whose prefix is the first character of Prefix (the test SearchByTaxIds writes inline).
''' </summary>
Friend Class RangePrefixFilter
    Public Prefix As String = ""

    Public Sub New(previous As RangePrefixFilter)
        If previous IsNot Nothing Then Prefix = previous.Prefix
    End Sub

    Public Function MatchesPrefix(key As Ledger.Numbering.DocumentNumbering.NumberingKey) As Boolean
        Return key.Prefix IsNot Nothing AndAlso key.Prefix.Trim() = Mid(Prefix, 1, 1)
    End Function
End Class
End Namespace
