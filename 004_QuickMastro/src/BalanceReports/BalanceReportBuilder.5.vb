' Plain record classes with public fields and default values: EntryRecord is private to the module
' and CostCenterRow is public.
Namespace BalanceReports
Partial Module BalanceReportBuilder
#Region "Class Utils"

    Private Class EntryRecord
        Public Key As String = ""
        Public Description As String = ""
        Public Quantity As Double = 0
        Public Rate As Double = 0
    End Class

    Public Class CostCenterRow
        Public ReferenceCode As String = ""
        Public Owner As String = ""
        Public Category As String = ""
        Public Region As String = ""
        Public Status As String = ""
        Public Comment As String = ""
        Public InternalCode As String = ""
        Public Notes As String = ""
        Public Tag As String = ""
        ''' <summary>
        ''' Cost and Balance are Decimal, while EntryRecord keeps its numbers as Double.
        ''' </summary>
        Public Cost As Decimal = 0
        Public Balance As Decimal = 0
    End Class
#End Region

End Module
End Namespace
