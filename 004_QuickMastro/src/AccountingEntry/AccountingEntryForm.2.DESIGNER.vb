Namespace AccountingEntry
Partial Friend Class AccountingEntryForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _txtDeskAgg_2 As mrTextbox.mrTextbox
	Public WithEvents _txtDeskAgg_3 As mrTextbox.mrTextbox
	Public WithEvents _txtDeskAgg_4 As mrTextbox.mrTextbox
	Public WithEvents _txtDeskAgg_5 As mrTextbox.mrTextbox
	Public WithEvents _txtDeskAgg_6 As mrTextbox.mrTextbox
	Public WithEvents _txtDeskAgg_7 As mrTextbox.mrTextbox
	Public WithEvents _txtDeskAgg_8 As mrTextbox.mrTextbox
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents FrameConti As System.Windows.Forms.GroupBox
	Public WithEvents chkSuReddito As System.Windows.Forms.CheckBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdErase As System.Windows.Forms.Button
	Public WithEvents FrameBtn As System.Windows.Forms.GroupBox
	Public WithEvents txtMaschera As mrTextbox.mrTextbox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents cTipoDoc As System.Windows.Forms.ComboBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txtDeskMask As mrTextbox.mrTextbox
	Public WithEvents _txtCodAttivo_0 As mrTextbox.mrTextbox
	Public WithEvents _txtCodAttivo_1 As mrTextbox.mrTextbox
	Public WithEvents _txtCodAttivo_2 As mrTextbox.mrTextbox
	Public WithEvents _txtCodAttivo_3 As mrTextbox.mrTextbox
	Public WithEvents _txtCodAttivo_4 As mrTextbox.mrTextbox
	Public WithEvents _txtCodAttivo_5 As mrTextbox.mrTextbox
	Public WithEvents _txtCodAttivo_6 As mrTextbox.mrTextbox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents FrameDesk As System.Windows.Forms.GroupBox
	Public WithEvents lblTipoDoc As System.Windows.Forms.Label
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
#End Region
End Class
End Namespace
