Namespace Accounting.Statistics
Partial Friend Class RevenueReportForm
    ''' <summary>
    ''' Orders revenue rows by their selected-year total (Amount1..Amount4), smallest first, so the
    ''' chart, which takes rows from the end of the list, draws the largest categories.
    ''' </summary>
    Private Class RowComparer
        Public Shared ReadOnly Instance As New RowComparer()
        Public Function Compare(a As AmountRow, b As AmountRow) As Integer
            Return (a.Amount1 + a.Amount2 + a.Amount3 + a.Amount4).CompareTo(b.Amount1 + b.Amount2 + b.Amount3 + b.Amount4)
        End Function
    End Class
End Class
End Namespace
