Namespace AccountCodes
Partial Friend Class AccountCodeForm
    Inherits System.Windows.Forms.Form
#Region "Oggetti di frmPCMast"
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents txtDataReg As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtCodice As mrTextbox.mrTextbox
    Public WithEvents txtDeskContoMain As mrTextbox.mrTextbox
    Public WithEvents txtDescrizione0 As mrTextbox.mrTextbox
    Public WithEvents txtDescrizione1 As mrTextbox.mrTextbox
    Public WithEvents txtCodPerdite As mrTextbox.mrTextbox
    Public WithEvents txtDeskPerdite As mrTextbox.mrTextbox
    Public WithEvents txtCodUtili As mrTextbox.mrTextbox
    Public WithEvents txtDeskUtili As mrTextbox.mrTextbox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents lblTitolo As System.Windows.Forms.Label
    Public WithEvents txtDescrizione As mrTextbox.mrTextbox
#End Region
End Class
End Namespace
