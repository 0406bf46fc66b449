Namespace Data
Partial Module BatchRunner
    ' Openers the accounting screens call that the first commit neither defines nor names the file of.
    ' Each opens the table of its own name the way OpenNamedTable does and leaves it selected.
    ''' <summary>Opens the table the caller names (a table-name constant).</summary>
    Public Function ChkFile(name As String, Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable(name, "", askUser) > 0
    End Function
    ''' <summary>Work area of the groups table RunSecondaryPageBatch opens (the VAT region summary seeks groups there).</summary>
    Public GroupsTable As Integer
    Public Function RunSecondaryPageBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        GroupsTable = OpenNamedTable("RunSecondaryPageBatch", mode, askUser)
        Return GroupsTable > 0
    End Function
    Public Function RunExtrasCapture(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunExtrasCapture", mode, askUser) > 0
    End Function
    ''' <summary>Work area of the other company's file the opening-balances report opens by name.</summary>
    Public AreaDitta As Short
End Module
End Namespace
