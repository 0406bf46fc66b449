Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtRataScad3 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRata0 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRata1 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRata2 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRata3 As mrTextbox.mrTextbox
    Public WithEvents _Label8_18 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents lblGiorni3 As System.Windows.Forms.Label
    Public WithEvents lblGiorni2 As System.Windows.Forms.Label
    Public WithEvents lblGiorni1 As System.Windows.Forms.Label
    Public WithEvents lblGiorni0 As System.Windows.Forms.Label
    Public WithEvents FrameScadenze As System.Windows.Forms.GroupBox
    Public WithEvents chkScadModPg As System.Windows.Forms.CheckBox
    Public WithEvents chkMultiConListini As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frameBtn As System.Windows.Forms.GroupBox
    Public WithEvents optNota As System.Windows.Forms.RadioButton
    Public WithEvents optFattura As System.Windows.Forms.RadioButton
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents lblNumReg As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkRiprendeLastFT As System.Windows.Forms.CheckBox
    Public WithEvents cmdImportOrdini As System.Windows.Forms.Button
    Public WithEvents cmdImportDDT As System.Windows.Forms.Button
    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
    Public WithEvents InvoiceNumberBox As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents FrameNumData As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
End Class
End Namespace
