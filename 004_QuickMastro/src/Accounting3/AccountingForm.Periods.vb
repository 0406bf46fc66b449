Imports SessionState

Namespace Accounting3
Partial Friend Class AccountingForm
    ''' <summary>
    ''' Opens the schedule of the mode set in OperationMode on the fiscal year (AppState.CurrencyCode to
    ''' AppState.CurrencySymbol, the period the other period dialogs start from) and loads it the way the
    ''' load button does.
    ''' </summary>
    Public Sub LoadPeriods()
        mskData1.Text = AppState.CurrencyCode
        mskData2.Text = AppState.CurrencySymbol
        RefreshInputs(Me, EventArgs.Empty)
    End Sub
End Class
End Namespace
