Namespace LocalizedStrings
''' <summary>Texts the date entry reads; no text of them is in the first commit, so each names its key.</summary>
Partial Module ResourceStrings
    Public FiscalYearPrefix As String = "FiscalYearPrefix "
    Public ExitPrompt As String = "ExitPrompt"
    Public DateErrorHint As String = "DateErrorHint"
End Module
End Namespace
