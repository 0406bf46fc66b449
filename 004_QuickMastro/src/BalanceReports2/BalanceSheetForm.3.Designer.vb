Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabPageBilComparativo As Windows.Forms.TabPage
    Public WithEvents _FlexBilancioComparativo As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents TabPageBilancio As Windows.Forms.TabPage
    Public WithEvents flexBilancio As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents tabHelper As Windows.Forms.TabControl
    Public WithEvents cmdXLS As Windows.Forms.Button
    Public WithEvents cmdPDF As Windows.Forms.Button
    Public WithEvents lblRisultatoAnte As Windows.Forms.Label
    Public WithEvents lblDeskRisultatoAnte As Windows.Forms.Label
End Class
End Namespace
