Namespace QuickMastro
' Names of the constants module the e-invoice forms (frm_FTE_*) use. As in ModConstant.vb: messages
' are placeholders naming the constant. The grid's selection mark: a row counts as selected when
' Val of its column 0 is -1 (frm_FTE_InversioneContabile), so ChkFDest is "-1" and ChkVFDest "0".
Partial Public Module ModConstant
    Public Const ChkFDest As String = "-1", ChkVFDest As String = "0"
    Public Const MSG_NOT_SELEZIONATI As String = "MSG_NOT_SELEZIONATI", COMBOXDEF_NULL As String = "COMBOXDEF_NULL"
End Module
End Namespace
