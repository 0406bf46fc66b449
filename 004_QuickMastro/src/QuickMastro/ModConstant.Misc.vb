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
    ' Messages and title of the entry import's layout checks (unknown texts: each holds its own name); quote, comma and line break joining them.
    Public Const RITRASM_Tracciato As String = "RITRASM_Tracciato", RITRASM_Colonna1 As String = "RITRASM_Colonna1", RITRASM_Colonna2 As String = "RITRASM_Colonna2", RITRASM_Colonna3 As String = "RITRASM_Colonna3", RITRASM_Colonna4 As String = "RITRASM_Colonna4", RITRASM_Colonna5 As String = "RITRASM_Colonna5", RITRASM_Colonna6 As String = "RITRASM_Colonna6", RITRASM_Colonna7 As String = "RITRASM_Colonna7", RITRASM_Colonna8 As String = "RITRASM_Colonna8", RITRASM_Colonna9 As String = "RITRASM_Colonna9", RITRASM_Domanda As String = "RITRASM_Domanda", VIEW_Avviso As String = "VIEW_Avviso"
    Public Const QT As String = """", VIRGOLA As String = ",", CRLF As String = vbCrLf
End Module
End Namespace
