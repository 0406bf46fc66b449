Imports Apollo.ApolloAPI

Namespace Data
Partial Module BatchRunner
    ''' <summary>
    ''' Openers the program calls that the first commit does not define, nor names the file of.
    ''' Each opens the table of its own name in the company's data folder (the folder FileSetup
    ''' uses) with the lock loop of the other openers: the append lock when mode is the 70 entry,
    ''' the read lock otherwise; past the failure limit askUser False returns False and Cancel ends
    ''' the program. The table is left selected.
    ''' </summary>
    Private Function OpenNamedTable(name As String, mode As String, askUser As Boolean) As Integer
        Dim path As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & name & ".dbf"
        Dim area As Integer = 0
        Dim attempts As Integer = 0
        Dim append As Boolean = (mode = Resources2.StringTable.GetString2(70))
        While If(append, TryLockFileForAppend(path, area, name, "", 0), TryLockFileForRead(path, area, name, "", 0))
            attempts += 1
            If attempts > _maxFailures Then
                If Not askUser Then Return 0
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1264684) & path, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    sx_CloseAll()
                    AmountTools.AppHelpers.ExitApplication(False, "")
                    Return 0
                End If
            End If
        End While
        Return area
    End Function

    ''' <summary>Also leaves its work area in Setting144, where callers select it.</summary>
    Public Function OpenTables(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Setting144 = CShort(OpenNamedTable("OpenTables", mode, askUser))
        Return Setting144 > 0
    End Function
    Public Function OpenTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenTable", mode, askUser) > 0
    End Function
    Public Function OpenTableOne(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenTableOne", mode, askUser) > 0
    End Function
    Public Function OpenTableThree(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenTableThree", mode, askUser) > 0
    End Function
    Public Function OpenTableFour(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenTableFour", mode, askUser) > 0
    End Function
    Public Function OpenPrimaryTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenPrimaryTable", mode, askUser) > 0
    End Function
    Public Function OpenSecondaryTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenSecondaryTable", mode, askUser) > 0
    End Function
    Public Function OpenAuxiliaryTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenAuxiliaryTable", mode, askUser) > 0
    End Function
    Public Function ProcessIndexBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ProcessIndexBatch", mode, askUser) > 0
    End Function
    Public Function ProcessSummaryBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ProcessSummaryBatch", mode, askUser) > 0
    End Function
    Public Sub RunPrimaryCapture(Optional mode As String = "", Optional askUser As Boolean = True)
        OpenNamedTable("RunPrimaryCapture", mode, askUser)
    End Sub
End Module
End Namespace
