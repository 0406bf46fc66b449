Namespace QuickMastro
' Names of the constants module GridImport and InvoiceEntry2 use. As in ModConstant.vb: captions are placeholders naming the
' constant, and a field name holds its own name.
Partial Public Module ModConstant
    Public Const PANEL_LOOK3 As String = "PANEL_LOOK3", PANEL_LOOK4 As String = "PANEL_LOOK4"
    Public Const E_GRU As String = "E_GRU", E_DGOEXT As String = "E_DGOEXT"
    ''' <summary>The message catalogue InvoiceEntry2 loads from (declared nowhere): a placeholder naming the message.</summary>
    Public Function CaricaMessaggio(id As Integer, part As Integer) As String
        Return "CaricaMessaggio(" & id & "," & part & ")"
    End Function
    Public Class campoTabella
        Public Const putCodNum_Num As String = "putCodNum_Num", putCodNumCli_Num As String = "putCodNumCli_Num"
    End Class
End Module
End Namespace
