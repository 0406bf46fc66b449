Namespace QuickMastro
Partial Public Module ModConstant
    ''' <summary>Font family of the ledger balance grids (the program's grids use Arial).</summary>
    Public gFontGrid As String = "Arial"
    ' Account-type and entry-side codes and the company archive suffix of the revenue statistics:
    ' their texts are unknown, so each holds its own name.
    Public Const DEBITO As String = "DEBITO", CREDITO As String = "CREDITO", ORB_DARE As String = "ORB_DARE", ORB_AVERE As String = "ORB_AVERE", QUICKFILE As String = "QUICKFILE"
    ''' <summary>Separator of typed dates (the schedule grid builds dd/MM/yyyy with it, as CLN_DATA reads).</summary>
    Public Const UC_icoCa As String = "/"
    ''' <summary>Product name in message titles (unknown text: holds its own name).</summary>
    Public Const SiglaProdotto As String = "SiglaProdotto"
    ' Message title and a refused export folder of the operation selection (unknown texts: each holds its own name).
    Public Const DGSistema As String = "DGSistema", StringaCUnità As String = "StringaCUnità"
End Module
End Namespace
