Namespace SessionState
    ' AppState fields read by the VAT/tax screens that no other file declares.
    Partial Module AppState
        Public MotoreAttivo As String
    End Module
End Namespace
