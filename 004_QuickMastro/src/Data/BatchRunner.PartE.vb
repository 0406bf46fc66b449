Namespace Data
Partial Module BatchRunner
    ''' <summary>Work area of register 3's delivery-note table (VatRegisters2 picks the area by register
    ''' number: QuinaryBatchIndex, Setting68, this, ScanCursor).</summary>
    Public TertiaryBatchIndex As Short
End Module
End Namespace
