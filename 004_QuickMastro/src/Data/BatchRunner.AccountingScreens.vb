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
    ''' <summary>Work areas the accounting screens open themselves (sx_Use) and keep here between steps.</summary>
    Public ArchiveArea As Integer = -1
    ''' <summary>Work area of the cost-accounts table OpenMainArea opens (the screen reselects it after other openers).</summary>
    Public MainArea As Integer
    ''' <summary>Opens the cost-accounts table into MainArea (the screen calls it with the open mode, unlike the by-name TryOpenTable).</summary>
    Public Function OpenMainArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        MainArea = OpenNamedTable("OpenMainArea", mode, askUser)
        Return MainArea > 0
    End Function
    Public Function OpenCurrentArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenCurrentArchive", mode, askUser) > 0
    End Function
    Public Function OpenOperationsArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenOperationsArchive", mode, askUser) > 0
    End Function
    Public Function OpenOrderedWorkArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenOrderedWorkArea", mode, askUser) > 0
    End Function
    Public Function GetOption(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("GetOption", mode, askUser) > 0
    End Function
    Public Function OpenRegistryFiles(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenRegistryFiles", mode, askUser) > 0
    End Function
    Public Function OpenAlternateFiles(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenAlternateFiles", mode, askUser) > 0
    End Function
    Public Function OpenVatPeriodTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenVatPeriodTable", mode, askUser) > 0
    End Function
    Public Function OpenNumOp(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenNumOp", mode, askUser) > 0
    End Function
    Public Function SP_DO_OPEN_SQLQuery(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("SP_DO_OPEN_SQLQuery", mode, askUser) > 0
    End Function
End Module
End Namespace
