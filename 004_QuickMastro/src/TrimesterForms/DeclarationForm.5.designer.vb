Namespace TrimesterForms
Partial Class DeclarationForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents txtEventiVP11 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP11 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP11 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP11 As mrTextbox.mrTextbox
    Friend WithEvents gridVP11 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents txtEventiVP12 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP12 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP12 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP12 As mrTextbox.mrTextbox
    Friend WithEvents gridVP12 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents btnCreaFileXML As System.Windows.Forms.Button
    Friend WithEvents txtEventiVP1 As mrTextbox.mrTextbox
    Public WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Public WithEvents txtCodFornitura As mrTextbox.mrTextbox
    Friend WithEvents chkFirmaInterm As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkFIRMADICHIARAZIONE As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Public WithEvents Label72 As System.Windows.Forms.Label
    Public WithEvents Label71 As System.Windows.Forms.Label
    Public WithEvents Label70 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtProgressivoUnivoco As mrTextbox.mrTextbox
    Public WithEvents txtTipologiaFile As mrTextbox.mrTextbox
    Public WithEvents txtIdentificativoSogg As mrTextbox.mrTextbox
    Public WithEvents txtCodPaese As mrTextbox.mrTextbox
    Friend WithEvents chkZipIT As System.Windows.Forms.CheckBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnStampaMod As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdHelpUltimoMese As System.Windows.Forms.Button
    Friend WithEvents RB_PredInterm As System.Windows.Forms.RadioButton
    Friend WithEvents RB_PredContrib As System.Windows.Forms.RadioButton
    Friend WithEvents _Tab_TRIM_5 As System.Windows.Forms.TabPage
    Public WithEvents GroupBox25 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox26 As System.Windows.Forms.GroupBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
End Class
End Namespace
