Namespace SessionState
    ' AppState fields read by the account screens that no other file declares.
    Partial Module AppState
        ''' <summary>Index file the closing clean-up (AccountCodes) needs before it runs; no run without it.</summary>
        Public file_temp_rr00_idr As String = ""
        ''' <summary>Name stem of the fourth yearly archive the clean-up merges (as ButtonUnlinkText for the third).</summary>
        Public FourthFileName As String = ""
    End Module
End Namespace
