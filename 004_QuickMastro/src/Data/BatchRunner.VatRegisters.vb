Namespace Data
Partial Module BatchRunner
    ''' <summary>Work area of register 3's delivery-note table (VatRegisters2 picks the area by register
    ''' number: ReportExtraColumnADArea, Setting68, this, ScanCursor).</summary>
    Public TertiaryBatchIndex As Short

    ''' <summary>Opens the pro-rata work table (TmpRegPrev, tag TAG_TmpRegPrev) the way OpenNamedTable opens
    ''' the openers the first commit does not define; the table is left selected.</summary>
    Public Function OpenTempTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenTempTable", mode, askUser) > 0
    End Function
End Module
End Namespace
