Namespace Invoicing11
Partial Class InvoiceForm
    Inherits Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents cmdImportOrdini As Button
    Public WithEvents cmdImportDDT As Button
    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
    Public WithEvents InvoiceNumberTextBox As mrTextbox.mrTextbox
    Public WithEvents Label1 As Label
    Public WithEvents Label4 As Label
    Public WithEvents FrameNumData As GroupBox
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel11 As ToolStripStatusLabel

    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents cmdArrotonda As Button
    Public WithEvents cmdInsFattura As Button
    Public WithEvents chkColli As CheckBox
    Public WithEvents txtNetto As mrTextbox.mrTextbox
    Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents txtRitenuta As mrTextbox.mrTextbox
    Public WithEvents txtIVA As mrTextbox.mrTextbox
    Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
    Public WithEvents txtImponibile As mrTextbox.mrTextbox
    Public WithEvents txtRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtContributi As mrTextbox.mrTextbox
    Public WithEvents txtTotSconto As mrTextbox.mrTextbox
    Public WithEvents TotalQuantityTextBox As mrTextbox.mrTextbox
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
#End Region
End Class
End Namespace
