Namespace LedgerReports.Dialogs
Partial Friend Class LedgerPrintForm
    ' Header on each page, read by Accounting2.MainForm (ShowHeader); no option of this dialog sets it.
    Public _headerFlag As Boolean
End Class
End Namespace
