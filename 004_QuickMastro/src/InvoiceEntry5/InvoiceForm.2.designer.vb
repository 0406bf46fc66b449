Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _txtIndirizzoDesti_2 As mrTextbox.mrTextbox
	Public WithEvents _txtDestina_1 As mrTextbox.mrTextbox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.Panel
	Public WithEvents _ssTabIntesta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents ssTabIntesta As System.Windows.Forms.TabControl
    Public WithEvents cmdMultiValuta As System.Windows.Forms.Button
    Public WithEvents txtDataSped As mrTextbox.mrTextbox
	Public WithEvents txtChange_Val As mrTextbox.mrTextbox
	Public WithEvents txtChange_ISO As mrTextbox.mrTextbox
	Public WithEvents Label53 As System.Windows.Forms.Label
	Public WithEvents Label52 As System.Windows.Forms.Label
	Public WithEvents Label33 As System.Windows.Forms.Label
	Public WithEvents FramePagamento As System.Windows.Forms.GroupBox
	Public WithEvents cmdAzzera As System.Windows.Forms.Button
	Public WithEvents txtTotFattura As mrTextbox.mrTextbox
	Public WithEvents txtIVA As mrTextbox.mrTextbox
	Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
	Public WithEvents txtImponibile As mrTextbox.mrTextbox
	Public WithEvents TotalQuantityBox As mrTextbox.mrTextbox
	Public WithEvents txtTotSconto As mrTextbox.mrTextbox
	Public WithEvents Label43 As System.Windows.Forms.Label
	Public WithEvents QuantityLabel As System.Windows.Forms.Label
	Public WithEvents lblTotale As System.Windows.Forms.Label
	Public WithEvents VatCaption As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frameBtn As System.Windows.Forms.GroupBox
    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
	Public WithEvents InvoiceNumberBox As mrTextbox.mrTextbox
	Public WithEvents lblNumRegistro As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents FrameTipo As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
#End Region 
End Class
End Namespace
