Namespace DatabaseRepair
Partial Module DatabaseMaintenance
    ''' <summary>
    ''' Full path of numbered table index (1 to 99): the company's data folder plus the table name
    ''' GetMessageText gives, as the program builds paths elsewhere; "" for an unused number.
    ''' </summary>
    Public Function GetFilePath(index As Short) As String
        Dim name As String = GetMessageText(index)
        If Trim(name) = "" Then Return ""
        Return SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & Trim(name) & ".dbf"
    End Function

    ''' <summary>
    ''' The migration step for the reasons table. The first commit holds no layout for that table,
    ''' so there is nothing to rebuild: it reports False (no rebuild attempted), like the other
    ''' repairs when the table is already right.
    ''' </summary>
    Private Function RepairReasonTable() As Boolean
        Return False
    End Function
End Module
End Namespace
