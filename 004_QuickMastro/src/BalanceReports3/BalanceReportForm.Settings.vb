Namespace BalanceReports3
Partial Friend Class BalanceReportForm
    ''' <summary>Report variant; "BM1" labels the document column with its sectional register too.</summary>
    Public ReportMode As String = ""

    ''' <summary>
    ''' Starting values of the filters the callers set after New: no category, code, description,
    ''' range, group or module filter, and zero totals.
    ''' </summary>
    Private Sub LoadSettings()
        Category = "" : Code = "" : Description = "" : Group = "" : Parameter = ""
        FilterFrom = "" : FilterTo = "" : ModuleCode = ""
        Total = 0 : TotalTax = 0
    End Sub
End Class
End Namespace
