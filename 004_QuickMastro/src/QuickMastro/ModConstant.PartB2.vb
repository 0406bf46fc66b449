Namespace QuickMastro
Partial Public Module ModConstant
    ''' <summary>Font family of the ledger balance grids (the program's grids use Arial).</summary>
    Public gFontGrid As String = "Arial"
    ' Account-type and entry-side codes and the company archive suffix of the revenue statistics:
    ' their texts are unknown, so each holds its own name.
    Public Const DEBITO As String = "DEBITO", CREDITO As String = "CREDITO", ORB_DARE As String = "ORB_DARE", ORB_AVERE As String = "ORB_AVERE", QUICKFILE As String = "QUICKFILE"
End Module
End Namespace
