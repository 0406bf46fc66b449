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
    ' Messages, title, version text and template folders of the entry import (unknown texts: each holds its own name).
    Public Const MSG_14 As String = "MSG_14", MSG_33 As String = "MSG_33", MSG_89 As String = "MSG_89", MSG_90 As String = "MSG_90", MSG_92 As String = "MSG_92", MSG_152 As String = "MSG_152", MSG_TITLE As String = "MSG_TITLE"
    Public Const appverNew As String = "appverNew", CartellaDatiTabelle As String = "CartellaDatiTabelle", CartellaModelliPrs As String = "CartellaModelliPrs"
End Module
End Namespace
