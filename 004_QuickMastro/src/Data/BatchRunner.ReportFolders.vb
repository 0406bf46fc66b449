Namespace Data
Partial Module BatchRunner
    ' Openers called by the report folders that the first commit does not define; each
    ' opens the table of its own name the way the openers in BatchRunner.Openers.vb do, and
    ' leaves it selected.
    ' Work area of the withholding file App.AccountingReports.ContiReportForm opens itself (sx_Use).
    Public PositionArea As Integer
    Public Function Open_Fatture(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("Open_Fatture", mode, askUser) > 0
    End Function
    Public Function GoSubFindConto(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("GoSubFindConto", mode, askUser) > 0
    End Function
    Public Function OpenCounterTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenCounterTable", mode, askUser) > 0
    End Function
    Public Function RunTableScan2(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunTableScan2", mode, askUser) > 0
    End Function
    Public Function RunDescriptionScan(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunDescriptionScan", mode, askUser) > 0
    End Function
End Module
End Namespace
