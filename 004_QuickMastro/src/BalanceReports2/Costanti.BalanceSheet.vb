' Names BalanceSheetForm reads from the global Costanti module: the licence key of the comparative
' print and the menu type of the notes list are unknown, so each holds its own name.
Partial Public Module Costanti
    Public Const StampaComparativoParallelo As String = "StampaComparativoParallelo"
    Public Const TipoMenuElencoNote As String = "TipoMenuElencoNote"
End Module
