Namespace InvoiceEntry3
Partial Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	Public WithEvents txtDescrizioneIVA As mrTextbox.mrTextbox
	Public WithEvents txtCodiceIVA As mrTextbox.mrTextbox
	Public WithEvents lblTotProg As System.Windows.Forms.Label
	Public WithEvents lblTotImponibile As System.Windows.Forms.Label
	Public WithEvents lblTotImposta As System.Windows.Forms.Label
	Public WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents frameContoIVA As System.Windows.Forms.GroupBox
	Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
	Public WithEvents Frame8 As System.Windows.Forms.Panel
	Public WithEvents chkRatei As System.Windows.Forms.CheckBox
	Public WithEvents frameRatei As System.Windows.Forms.GroupBox
	Public WithEvents lblHelpRateo As System.Windows.Forms.Label
	Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
	Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel14 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents cmdIOSS As System.Windows.Forms.Button
    Public WithEvents cmdExtra As System.Windows.Forms.Button
	Public WithEvents chkSplitPayment As System.Windows.Forms.CheckBox
	Public WithEvents frameAvantiDietro As System.Windows.Forms.GroupBox
	Public WithEvents btnPrecNum As System.Windows.Forms.Button
End Class
End Namespace
