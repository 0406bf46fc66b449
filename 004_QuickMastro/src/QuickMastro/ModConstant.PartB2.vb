Namespace QuickMastro
Partial Public Module ModConstant
    ''' <summary>Font family of the ledger balance grids (the program's grids use Arial).</summary>
    Public gFontGrid As String = "Arial"
End Module
End Namespace
