' Gives the sales, billing and invoice-entry screens a set of Boolean openers in the shared
' BatchRunner module, each a one-line wrapper over OpenNamedTable. Every opener passes a string
' literal equal to its own name, along with the caller's mode and askUser unchanged, and turns the
' numeric result into True only when it is above zero. The number itself is dropped, so a caller
' that needs the work area has to read it elsewhere. No opener keeps state of its own, and none
' depends on another having run first.
Namespace Data
Partial Module BatchRunner
    ' Openers the invoice entry, billing and sales folders call that the first commit does not
    ' define and whose callers name no area of an existing opener: each opens the table of its own
    ' name the way the other named openers do (OpenNamedTable, BatchRunner.Openers.vb).
    Public Function ApolloConnection(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        ' The > 0 test is the whole success rule: a result of zero or any negative value comes
        ' back as False, so callers cannot tell one failure value from another.
        Return OpenNamedTable("ApolloConnection", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' The literal, not the function name, is what reaches OpenNamedTable; renaming the function
    ''' leaves the table unchanged, while editing the string changes which table opens.
    ''' </summary>
    Public Function OpenAccountIndex(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenAccountIndex", mode, askUser) > 0
    End Function
    Public Function OpenAccounts(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenAccounts", mode, askUser) > 0
    End Function
    Public Function OpenAmortizationTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenAmortizationTable", mode, askUser) > 0
    End Function
    Public Function OpenArchiveTables(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenArchiveTables", mode, askUser) > 0
    End Function
    Public Function OpenArchives(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenArchives", mode, askUser) > 0
    End Function
    Public Function OpenArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenArea", mode, askUser) > 0
    End Function
    Public Function OpenDocumentTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenDocumentTable", mode, askUser) > 0
    End Function
    Public Function OpenEntryTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenEntryTable", mode, askUser) > 0
    End Function
    Public Function OpenJournal(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenJournal", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' Called with no arguments, this sends an empty mode and askUser True, the same defaults every
    ''' opener in the module's files uses.
    ''' </summary>
    Public Function OpenMainTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenMainTable", mode, askUser) > 0
    End Function
    Public Function OpenMovementsTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenMovementsTable", mode, askUser) > 0
    End Function
    Public Function OpenNumbering(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenNumbering", mode, askUser) > 0
    End Function
    Public Function OpenProgressTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenProgressTable", mode, askUser) > 0
    End Function
    Public Function OpenScheduleTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenScheduleTable", mode, askUser) > 0
    End Function
    Public Function OpenSecondaryArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenSecondaryArea", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' OpenTableForAppend, OpenTableForSeek and OpenTableShared differ only in the literal they
    ''' pass; none sets a mode of its own, so the mode they open with is whatever the caller
    ''' supplies.
    ''' </summary>
    Public Function OpenTableForAppend(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenTableForAppend", mode, askUser) > 0
    End Function
    Public Function OpenTableForSeek(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenTableForSeek", mode, askUser) > 0
    End Function
    Public Function OpenTableShared(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenTableShared", mode, askUser) > 0
    End Function
    Public Function OpenVatRegister(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenVatRegister", mode, askUser) > 0
    End Function
    Public Function ProcessMainBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ProcessMainBatch", mode, askUser) > 0
    End Function
    Public Function ReopenArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ReopenArchive", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' SelectTable does no more than its neighbours: one OpenNamedTable call with its own name.
    ''' </summary>
    Public Function SelectTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("SelectTable", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' SoloLett1 takes the same arguments and gives the same True/False result as the openers
    ''' around it.
    ''' </summary>
    Public Function SoloLett1(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("SoloLett1", mode, askUser) > 0
    End Function
    Public Function UseDetailTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("UseDetailTable", mode, askUser) > 0
    End Function
    Public Function UseSalesTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("UseSalesTable", mode, askUser) > 0
    End Function
    Public Function UseTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("UseTable", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' UseTable and UseTable2 pass different literals, so they reach two separate names in
    ''' OpenNamedTable even though their code is otherwise identical.
    ''' </summary>
    Public Function UseTable2(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("UseTable2", mode, askUser) > 0
    End Function
End Module
End Namespace
