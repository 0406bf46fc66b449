Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents _FlexBilancio_0 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_Tab_SP As System.Windows.Forms.TabPage
    Public WithEvents _FlexBilancio_1 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents _FlexBilancio_2 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents _FlexBilancio_3 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents TabPagOrdine As System.Windows.Forms.TabPage
    Public WithEvents _FlexBilancio_4 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents TabPageCEAnalitico As System.Windows.Forms.TabPage
    Public WithEvents SSTab As System.Windows.Forms.TabControl
    Public WithEvents VSPrinter As Object
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblHelp As System.Windows.Forms.Label
End Class
End Namespace
