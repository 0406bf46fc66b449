Namespace Data
Partial Module BatchRunner
    ''' <summary>Work area of the detail table RunAuxiliaryBatch opens.</summary>
    Public DetailArea As Short

    ''' <summary>Opens the detail table (of its own name, as the openers of BatchRunner.Openers.vb) into DetailArea.</summary>
    Public Function RunAuxiliaryBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        DetailArea = CShort(OpenNamedTable("RunAuxiliaryBatch", mode, askUser))
        Return DetailArea > 0
    End Function
End Module
End Namespace
