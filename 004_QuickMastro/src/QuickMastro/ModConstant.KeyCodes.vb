Namespace QuickMastro
' VB6 key-code names (KeyCodeConstants) the key handlers compare e.KeyCode with (AgentSales, GroupSelection2).
Partial Public Module ModConstant
    Public Const vbKeyReturn As Integer = Keys.Return, vbKeyEscape As Integer = Keys.Escape
    Public Const vbKeyF2 As Integer = Keys.F2, vbKeyF3 As Integer = Keys.F3, vbKeyF4 As Integer = Keys.F4, vbKeyF5 As Integer = Keys.F5, vbKeyF6 As Integer = Keys.F6
End Module
End Namespace
