Namespace Data
Partial Module BatchRunner
    ''' <summary>Work area PrepareTables leaves open, where the grid builders seek VAT causes.</summary>
    Public VatReasonArea As Short

    ' Openers the grid builders call that the first commit neither defines nor names the file of:
    ' each opens the table of its own name the way OpenNamedTable does and leaves it selected.
    Public Function RunNotesBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunNotesBatch", mode, askUser) > 0
    End Function
    Public Function PrepareTables(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        VatReasonArea = CShort(OpenNamedTable("PrepareTables", mode, askUser))
        Return VatReasonArea > 0
    End Function
End Module
End Namespace
