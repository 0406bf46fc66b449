' Supplies the data tools with Boolean openers that each hand a literal equal to their own name,
' plus the caller's mode and askUser, to OpenNamedTable and report True only for a positive
' result. OpenBatchTable alone keeps that result, writing it to the shared Setting139 so the DBF
' exporter can select the area afterwards. It must therefore run before the exporter reads
' Setting139.
Namespace Data
Partial Module BatchRunner
    ''' <summary>Work area of the register table the DBF migrator opens itself (RecordMigration).</summary>
    Public RegArea As Short

    ' Openers the data tools call that the first commit neither defines nor names the file of.
    ' Each opens the table of its own name the way OpenNamedTable does and leaves it selected.
    Public Function CloseAllTables(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        ' Despite its name, CloseAllTables closes nothing here: it opens through OpenNamedTable
        ' like every other opener in the module.
        Return OpenNamedTable("CloseAllTables", mode, askUser) > 0
    End Function
    Public Function TestFoundR(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("TestFoundR", mode, askUser) > 0
    End Function
    Public Function DB_OpenDB(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("DB_OpenDB", mode, askUser) > 0
    End Function
    Public Function LocateTagArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("LocateTagArea", mode, askUser) > 0
    End Function
    Public Function OpenAlternateTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenAlternateTable", mode, askUser) > 0
    End Function
    ''' <summary>Leaves its work area in Setting139, where the DBF exporter selects it.</summary>
    Public Function OpenBatchTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        ' The result is stored before it is tested, so a failed open still overwrites Setting139
        ' with zero or a negative value rather than leaving an earlier area there; a result
        ' outside the Short range would make CShort throw OverflowException.
        Setting139 = CShort(OpenNamedTable("OpenBatchTable", mode, askUser))
        ' Testing the stored field rather than the raw result keeps the returned Boolean and
        ' Setting139 in agreement: True means Setting139 holds an area above zero.
        Return Setting139 > 0
    End Function
    Public Function OpenExerciseArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenExerciseArea", mode, askUser) > 0
    End Function
    Public Function OpenLinkedTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenLinkedTable", mode, askUser) > 0
    End Function
    Public Function OpenQueryArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenQueryArea", mode, askUser) > 0
    End Function
    Public Function OpenWorkArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenWorkArea", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' The Try prefix changes nothing in the code: TryOpenWorkArea and TryOpenAuxiliaryArea call
    ''' OpenNamedTable exactly as OpenWorkArea does, with askUser defaulting to True.
    ''' </summary>
    Public Function TryOpenWorkArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("TryOpenWorkArea", mode, askUser) > 0
    End Function
    Public Function TryOpenAuxiliaryArea(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("TryOpenAuxiliaryArea", mode, askUser) > 0
    End Function
    Public Function RunDocumentPass(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunDocumentPass", mode, askUser) > 0
    End Function
    Public Function RunFinalScan(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunFinalScan", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' The numbered passes and batches (sixth, seventh, eighth) run no pass of their own here; each
    ''' is a single named open.
    ''' </summary>
    Public Function RunSixthPass(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunSixthPass", mode, askUser) > 0
    End Function
    Public Function RunSeventhPass(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunSeventhPass", mode, askUser) > 0
    End Function
    Public Function RunAreaSequence(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunAreaSequence", mode, askUser) > 0
    End Function
    Public Function ProcessSixthBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ProcessSixthBatch", mode, askUser) > 0
    End Function
    Public Function ProcessSeventhBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ProcessSeventhBatch", mode, askUser) > 0
    End Function
    Public Function ProcessEighthBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ProcessEighthBatch", mode, askUser) > 0
    End Function
End Module
End Namespace
