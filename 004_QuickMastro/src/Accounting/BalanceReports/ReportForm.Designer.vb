Namespace Accounting.BalanceReports
Partial Class ReportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkEscludiNonIncPG As CheckBox
    Public WithEvents rbIncassi As RadioButton
    Public WithEvents rbPagamenti As System.Windows.Forms.RadioButton
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents chkEscludiSaldate As CheckBox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents mskCliForni As mrTextbox.mrTextbox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents labelCliForni As System.Windows.Forms.Label
    Public WithEvents frameTop As System.Windows.Forms.GroupBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblTrovate As System.Windows.Forms.Label
    Public WithEvents FrameBottom As System.Windows.Forms.GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
End Class
End Namespace
