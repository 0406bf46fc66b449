Namespace AccountMapping
Partial Friend Class AccountMappingForm
    Inherits Form
#Region "Windows Form Designer generated code "

    Public WithEvents txtAliqAmm As mrTextbox.mrTextbox
    Public WithEvents _Label5_5 As Label
    Public WithEvents FrameAliqAmm As GroupBox
    Public WithEvents frameCespiti As GroupBox
    Public WithEvents chkSubConti As CheckBox
    Public WithEvents btnDare_CEE_ORD As Button
    Public WithEvents btnAvere_CEE_ORD As Button
    Public WithEvents txtCEE_AVERE_COD As TextBox
    Public WithEvents txtCEE_DARE_COD As TextBox
    Public WithEvents txtCEE_DARE As mrTextbox.mrTextbox
    Public WithEvents txtCEE_AVERE As mrTextbox.mrTextbox
    Public WithEvents LabelHelp As Label
    Public WithEvents Frame4 As GroupBox
    Public WithEvents _Label5_9 As Label
    Public WithEvents _Label5_8 As Label
    Public WithEvents _Label5_7 As Label
    Public WithEvents _Label5_4 As Label
    Public WithEvents _Label5_3 As Label
    Public WithEvents _Label5_2 As Label
    Public WithEvents _Label5_1 As Label
    Public WithEvents _Label5_0 As Label
    Public WithEvents Frame3 As GroupBox
    Public WithEvents txtCategoria As mrTextbox.mrTextbox
    Public WithEvents txtDescriMastro As mrTextbox.mrTextbox
    Public WithEvents mskMastro As mrTextbox.mrTextbox
    Public WithEvents mskGruppo As mrTextbox.mrTextbox
    Public WithEvents LabelHelpAbbina As Label
    Public WithEvents Label1 As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Frame2 As GroupBox
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents Label5 As FormControls.ControlCollections.LabelCollection
#End Region
End Class
End Namespace
