Namespace Invoicing7
Friend Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtConsegnaRichiesta As mrTextbox.mrTextbox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents FramePagamento As System.Windows.Forms.GroupBox
    Public WithEvents FrameScadenze As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frameBtn As System.Windows.Forms.GroupBox
    Public WithEvents optFattura As System.Windows.Forms.RadioButton
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents lblNumReg As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdImportOrdini As System.Windows.Forms.Button
    Public WithEvents cmdImportOF As System.Windows.Forms.Button
    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
    Public WithEvents InvoiceNumberTextBox As mrTextbox.mrTextbox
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
    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents cmdArrotonda As System.Windows.Forms.Button
    Public WithEvents cmdInsFattura As System.Windows.Forms.Button
    Public WithEvents chkColli As System.Windows.Forms.CheckBox
    Public WithEvents txtNetto As mrTextbox.mrTextbox
    Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents txtRitenuta As mrTextbox.mrTextbox
    Public WithEvents txtIVA As mrTextbox.mrTextbox
    Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
    Public WithEvents txtImponibile As mrTextbox.mrTextbox
    Public WithEvents txtRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtContributi As mrTextbox.mrTextbox
    Public WithEvents txtTotSconto As mrTextbox.mrTextbox
    Public WithEvents TotalQuantityBox As mrTextbox.mrTextbox
    Public WithEvents txtImponibileRivalsa As mrTextbox.mrTextbox
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents QuantityLabel As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label

End Class
End Namespace
