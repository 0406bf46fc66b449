Namespace QuickMastro
' Names of the constants module GridImport uses. As in ModConstant.vb: captions are placeholders naming the
' constant, and a field name holds its own name.
Partial Public Module ModConstant
    Public Const PANEL_LOOK3 As String = "PANEL_LOOK3", PANEL_LOOK4 As String = "PANEL_LOOK4"
    Public Class campoTabella
        Public Const putCodNum_Num As String = "putCodNum_Num", putCodNumCli_Num As String = "putCodNumCli_Num"
    End Class
End Module
End Namespace
