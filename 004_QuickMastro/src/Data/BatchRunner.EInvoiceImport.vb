Namespace Data
Partial Module BatchRunner
    ''' <summary>
    ''' Work area of the registry table (third parties, schedules) that RunOrderedPageBatch opens
    ''' and leaves in ThirdCursor2; callers open it with RunOrderedPageBatch before selecting it.
    ''' </summary>
    Public ReadOnly Property RegistryArea As Short
        Get
            Return ThirdCursor2
        End Get
    End Property

    ''' <summary>Work area of the invoice archive OpenFileWithRetry opens (MainUseStatus).</summary>
    Public ReadOnly Property UseStatus As Integer
        Get
            Return MainUseStatus
        End Get
    End Property

    ' Openers the e-invoice import calls that the first commit does not define: each opens the
    ' table of its own name the way the other named openers do and leaves it selected.
    Public Function OpenMasterArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenMasterArchive", mode, askUser) > 0
    End Function
    Public Function OpenDetailArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenDetailArchive", mode, askUser) > 0
    End Function
    Public Function OpenDatabase(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenDatabase", mode, askUser) > 0
    End Function
    Public Function db2_InizioTransizione(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("db2_InizioTransizione", mode, askUser) > 0
    End Function
    ''' <summary>Opens the invoice update table for writing; lockMessage names the job (shown by the lock loop's caller).</summary>
    Public Function UseOrWarn(lockMessage As String, Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("UseOrWarn", Resources2.StringTable.GetString2(70), askUser) > 0
    End Function
End Module
End Namespace
