Namespace App.Receipts
Partial Friend Class ReportForm
	Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
	
	Public WithEvents lblNomeBanca As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents FrameRIBA As System.Windows.Forms.GroupBox
	Public WithEvents cmdStampaRIBA As System.Windows.Forms.Button
	Public WithEvents chkSelAll As System.Windows.Forms.CheckBox
	Public WithEvents chkPending As System.Windows.Forms.CheckBox
	Public WithEvents cmdFiltro As System.Windows.Forms.Button
	Public WithEvents txtData2 As mrTextbox.mrTextbox
	Public WithEvents txtData1 As mrTextbox.mrTextbox
	Public WithEvents txtCodCliente As mrTextbox.mrTextbox
	Public WithEvents txtImporto1 As mrTextbox.mrTextbox
	Public WithEvents txtImporto2 As mrTextbox.mrTextbox
	Public WithEvents txtDeskCliente As mrTextbox.mrTextbox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
	Public WithEvents cmdAnnulla As System.Windows.Forms.Button
	Public WithEvents flexGriglia As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents ssTabRegIVA As System.Windows.Forms.TabControl
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
#End Region 
End Class
End Namespace
