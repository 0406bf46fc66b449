Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents cmdArrotonda As Button
    Public WithEvents cmdInsFattura As Button
    Public WithEvents chkColli As System.Windows.Forms.CheckBox
    Public WithEvents txtNetto As mrTextbox.mrTextbox
    Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents txtRitenuta As mrTextbox.mrTextbox
    Public WithEvents txtIVA As mrTextbox.mrTextbox
    Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
    Public WithEvents txtImponibile As mrTextbox.mrTextbox
    Public WithEvents txtRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtContributi As mrTextbox.mrTextbox
    Public WithEvents txtTotSconto As mrTextbox.mrTextbox
    Public WithEvents TotalQuantityBox2 As mrTextbox.mrTextbox
    Public WithEvents txtImponibileRivalsa As mrTextbox.mrTextbox
    Public WithEvents LabelAlertIvaDiffSplit As Label
    Public WithEvents Label44 As Label
    Public WithEvents QuantityLabel2 As Label
    Public WithEvents Label43 As Label
    Public WithEvents Label18 As Label
    Public WithEvents lblContributi As Label
    Public WithEvents lblRivalsa As Label
    Public WithEvents Label19 As Label
    Public WithEvents lblRitAcc As Label
    Public WithEvents lblTotale As Label
    Public WithEvents lblIVA As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label6 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Label12 As Label
    Public WithEvents frameTotFattura As GroupBox
    Public WithEvents FlexTemp As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
