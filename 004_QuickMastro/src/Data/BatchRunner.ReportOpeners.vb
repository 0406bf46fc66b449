Namespace Data
Partial Module BatchRunner
    ' Openers the report builders call that the first commit neither defines nor names the file of:
    ' each opens the table of its own name the way OpenNamedTable does and leaves it selected.
    Public Function RunAnnotationBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunAnnotationBatch", mode, askUser) > 0
    End Function
End Module
End Namespace
