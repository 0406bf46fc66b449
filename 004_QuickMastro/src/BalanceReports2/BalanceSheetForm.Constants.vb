Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
    ' The company table the print header reads (opened with BatchRunner.ChkFile); its name is unknown, so it holds its own name.
    Private Const FILE_CERCA_ANAGRAFICA As String = "FILE_CERCA_ANAGRAFICA"
    ' Names of the tab pages ExportToFile tells apart (the designer names them): SP = grid 0's tab,
    ' economic (8 columns) = the analytic tab, CN (12 columns) = the comparative tab. Which tab is CE is not evident.
    Private Class CostantiGC
        Public Shared ReadOnly TipoBilancioSP As String = Resources2.StringTable.GetString2(739398), TipoBilancioEconomico As String = Resources2.StringTable.GetString2(739286),
            TipoBilancioCN As String = Resources2.StringTable.GetString2(739136)
        Public Const TipoBilancioCE As String = "TipoBilancioCE"
    End Class
End Class
End Namespace
