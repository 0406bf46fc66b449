Namespace QuickMastro
Partial Public Module ModConstant
    ''' <summary>Date layout year-month-day without separators, as Date.ToString takes it.</summary>
    Public Const AAAAMMGG As String = "yyyyMMdd"
End Module
End Namespace
