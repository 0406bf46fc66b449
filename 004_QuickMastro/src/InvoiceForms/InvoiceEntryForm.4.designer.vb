Namespace InvoiceForms
Partial Class InvoiceEntryForm
    Inherits Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents txtDescrizioneIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodiceIVA As mrTextbox.mrTextbox
    Public WithEvents lblTotProg As Label
    Public WithEvents lblTotImponibile As Label
    Public WithEvents lblTotImposta As Label
    Public WithEvents Label22 As Label
    Friend WithEvents frameContoIVA As GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame8 As Panel
    Public WithEvents chkRatei As CheckBox
    Public WithEvents frameRatei As GroupBox
    Public WithEvents lblHelpRateo As Label
    Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As Button
    Public WithEvents StatusBar1 As StatusStrip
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
    Friend WithEvents _StatusBar1_Panel11 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel12 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel13 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel14 As ToolStripStatusLabel
    Public WithEvents frameAvantiDietro As GroupBox
    Public WithEvents btnPrecNum As Button
    Public WithEvents btnNextNum As Button
    Public WithEvents LabelMaxLimite As Label
#End Region
End Class
End Namespace
