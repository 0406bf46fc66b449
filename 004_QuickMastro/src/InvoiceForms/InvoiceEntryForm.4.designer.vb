Namespace InvoiceForms
Partial Class InvoiceEntryForm
    Inherits Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents txtDescrizioneIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodiceIVA As mrTextbox.mrTextbox
    Public WithEvents lblTotProg As Label
    Public WithEvents lblTotImponibile As Label
    Public WithEvents lblTotImposta As Label
    Public WithEvents Label22 As Label
    Friend WithEvents frameContoIVA As GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame8 As Panel
    Public WithEvents chkRatei As CheckBox
    Public WithEvents frameRatei As GroupBox
    Public WithEvents lblHelpRateo As Label
    Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As Button
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel11 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel12 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel13 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel14 As ToolStripStatusLabel
    Public WithEvents frameAvantiDietro As GroupBox
    Public WithEvents btnPrecNum As Button
    Public WithEvents btnNextNum As Button
    Public WithEvents LabelMaxLimite As Label
    Friend WithEvents cmdSaveBollaCarico As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdCodeBarFile As System.Windows.Forms.Button
    Friend WithEvents cmdVebCam As System.Windows.Forms.Button
    Friend WithEvents cmdAnnotazioni As System.Windows.Forms.Button
    Friend WithEvents FrameNumProg As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FrameDataIVA As System.Windows.Forms.GroupBox
    Friend WithEvents chkEscludiCompetenza As System.Windows.Forms.CheckBox
    Friend WithEvents lblIVA As System.Windows.Forms.Label
    Friend WithEvents SSTabExtra As System.Windows.Forms.TabControl
    Friend WithEvents _SSTabExtra_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents _SSTabExtra_TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents frameSalva As System.Windows.Forms.GroupBox
    Friend WithEvents FrameLato As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents frameElenchi As System.Windows.Forms.GroupBox
    Friend WithEvents txtAnnoFatRif As mrTextbox.mrTextbox
    Friend WithEvents lable13 As System.Windows.Forms.Label
    Friend WithEvents FrameProtIVA As System.Windows.Forms.GroupBox
    Friend WithEvents lblRegIVA As System.Windows.Forms.Label
    Friend WithEvents lblProtIVA As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblProt As System.Windows.Forms.Label
    Friend WithEvents LabelMESSAGGIO As System.Windows.Forms.Label
#End Region
End Class
End Namespace
