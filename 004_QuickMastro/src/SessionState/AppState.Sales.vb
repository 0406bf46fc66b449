Namespace SessionState
    ' AppState fields set by the sales/billing screens that no other file declares.
    Partial Module AppState
        Public SelectionType As String
    End Module
End Namespace
