Namespace InvoiceEntry6
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents InvoiceNumberBox As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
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
    Public WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel12 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtFornitore As mrTextbox.mrTextbox
    Public WithEvents txtDeskFornitore As mrTextbox.mrTextbox
    Public WithEvents txtNOTE As mrTextbox.mrTextbox
    Public WithEvents lblForniCliente As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
End Class
End Namespace
