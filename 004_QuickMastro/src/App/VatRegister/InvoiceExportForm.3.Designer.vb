Namespace App.VatRegister
Partial Class InvoiceExportForm
	Inherits System.Windows.Forms.Form
	Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
	Public WithEvents _ssTabRegIVA_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents ssTabRegIVA As System.Windows.Forms.TabControl
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
	Public WithEvents labelfondo As System.Windows.Forms.Label
	Public WithEvents labeltop As System.Windows.Forms.Label
End Class
End Namespace
