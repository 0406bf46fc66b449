Namespace Invoicing
Partial Class InvoiceEntryForm
  Inherits System.Windows.Forms.Form

  Public WithEvents cmdCancel As Button
  Public WithEvents chkFatNC As System.Windows.Forms.CheckBox
  Public WithEvents txtDescrizione As mrTextbox.mrTextbox
  Public WithEvents txtDeskCassa As mrTextbox.mrTextbox
  Public WithEvents txtCodCassa As mrTextbox.mrTextbox
  Public WithEvents txtDeskCliForni As mrTextbox.mrTextbox
  Public WithEvents txtCodCliForni As mrTextbox.mrTextbox
  Public WithEvents txtNumOp As mrTextbox.mrTextbox
  Public WithEvents txtNumFatt As mrTextbox.mrTextbox
  Public WithEvents txtDatReg As mrTextbox.mrTextbox
  Public WithEvents lblAnnoFattura As System.Windows.Forms.Label
  Public WithEvents Label2 As System.Windows.Forms.Label
  Public WithEvents lblHelpLista As System.Windows.Forms.Label
  Public WithEvents LabelHelp As System.Windows.Forms.Label
  Public WithEvents Label1 As System.Windows.Forms.Label
  Public WithEvents lblForCli As System.Windows.Forms.Label
  Public WithEvents Label9 As System.Windows.Forms.Label
  Public WithEvents Label13 As System.Windows.Forms.Label
  Public WithEvents Label5 As System.Windows.Forms.Label
  Public WithEvents lblPagInc As System.Windows.Forms.Label
  Public WithEvents lblNumFt As System.Windows.Forms.Label
  Public WithEvents lblNumOp As System.Windows.Forms.Label
  Public WithEvents Frame1 As System.Windows.Forms.GroupBox
  Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
  Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
End Class
End Namespace
