Namespace SessionState
Partial Module AppState
    ''' <summary>Days left to the licensed version's date (set by the licence loop at the start);
    ''' ApolloValidator.ValidateItemCode refuses listed jobs when too few remain. Empty reads as 0.</summary>
    Public nr_days_to_go As String = ""
    ''' <summary>Licence type compared by ValidateItemCode; nothing sets it, so the stricter
    ''' threshold applies.</summary>
    Public nr_type_ver As String = ""
End Module
End Namespace
