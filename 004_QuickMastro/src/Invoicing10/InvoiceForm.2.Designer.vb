Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkMultiConListini As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frameBtn As System.Windows.Forms.GroupBox
    Public WithEvents optNota As System.Windows.Forms.RadioButton
    Public WithEvents optFattura As System.Windows.Forms.RadioButton
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents lblNumReg As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkRiprendeLastFT As System.Windows.Forms.CheckBox
    Public WithEvents cmdImportOrdini As System.Windows.Forms.Button
    Public WithEvents cmdImportDDT As System.Windows.Forms.Button
    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
    Public WithEvents InvoiceNumberBox As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents FrameNumData As System.Windows.Forms.GroupBox
    Public WithEvents cmdArrotonda As System.Windows.Forms.Button
    Public WithEvents cmdInsFattura As System.Windows.Forms.Button
    Public WithEvents txtNetto As mrTextbox.mrTextbox
    Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents txtIVA As mrTextbox.mrTextbox
    Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
    Public WithEvents txtImponibile As mrTextbox.mrTextbox
    Public WithEvents txtTotSconto As mrTextbox.mrTextbox
    Public WithEvents LabelAlertIvaDiffSplit As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents lblTotale As System.Windows.Forms.Label
    Public WithEvents lblIVA As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
    Public WithEvents FlexTemp As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
