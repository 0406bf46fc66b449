Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
    Public WithEvents txtImponibile As mrTextbox.mrTextbox
    Public WithEvents txtRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtContributi As mrTextbox.mrTextbox
    Public WithEvents txtTotSconto As mrTextbox.mrTextbox
    Public WithEvents txtTotQta As mrTextbox.mrTextbox
    Public WithEvents txtImponibileRivalsa As mrTextbox.mrTextbox
    Public WithEvents LabelAlertIvaDiffSplit As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents QuantityLabel As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents lblContributi As System.Windows.Forms.Label
    Public WithEvents lblRivalsa As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents lblRitAcc As System.Windows.Forms.Label
    Public WithEvents lblTotale As System.Windows.Forms.Label
    Public WithEvents lblIVA As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
    Public WithEvents FlexTemp As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
