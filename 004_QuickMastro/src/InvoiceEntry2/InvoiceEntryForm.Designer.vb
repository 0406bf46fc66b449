Namespace InvoiceEntry2
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents lblConto As System.Windows.Forms.Label
	Public WithEvents frameClifornitore As System.Windows.Forms.GroupBox
	Public WithEvents cmdAzzera As System.Windows.Forms.Button
	Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents txtTotQuantita As mrTextbox.mrTextbox
	Public WithEvents lblTotale As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frameBtn As System.Windows.Forms.GroupBox
    Public WithEvents optNota As System.Windows.Forms.RadioButton
    Public WithEvents optFattura As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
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
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents lblForniCliente As System.Windows.Forms.Label
#End Region
End Class
End Namespace
