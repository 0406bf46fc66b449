Namespace QuickMastro
    ''' <summary>Message-box caption the ledger print dialog imports (QuickMastro.SupportFunctions).</summary>
    Module SupportFunctions
        Public Const CAPTION As String = "QuickMastro"
    End Module
End Namespace
