Namespace BalanceReports
Partial Module BalanceReportBuilder
    ' Match keys for List(Of EntryRecord).FindIndex in BuildSummaryReport: an entry matches when
    ' its Key is the account code read last. New(previous) starts a fresh key (the previous one is not kept).
    Private Class GroupState
        Public Needle As String = ""
        Public Sub New(previous As GroupState)
        End Sub
        Public Function ContainsNeedle(entry As EntryRecord) As Boolean
            Return entry.Key = Needle
        End Function
    End Class
    Private Class LineKey
        Public Fragment As String = ""
        Public Sub New(previous As LineKey)
        End Sub
        Public Function ContainsFragment(entry As EntryRecord) As Boolean
            Return entry.Key = Fragment
        End Function
    End Class
End Module
End Namespace
