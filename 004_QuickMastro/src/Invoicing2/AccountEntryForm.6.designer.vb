Namespace Invoicing2
Partial Class AccountEntryForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents txtCEE_AVERE_ABB As mrTextbox.mrTextbox
    Public WithEvents txtCEE_AVERE As mrTextbox.mrTextbox
    Public WithEvents txtCEE_AVERE_COD_ABB As System.Windows.Forms.TextBox
    Public WithEvents txtCEE_DARE_COD_ABB As System.Windows.Forms.TextBox
    Public WithEvents txtCEE_DARE_COD As System.Windows.Forms.TextBox
    Public WithEvents txtCEE_AVERE_COD As System.Windows.Forms.TextBox
    Public WithEvents txtCEE_DARE As mrTextbox.mrTextbox
    Public WithEvents txtCEE_DARE_ABB As mrTextbox.mrTextbox
    Public WithEvents LabelAbbinamentoDare As System.Windows.Forms.Label
    Public WithEvents LabelAbbreviato As System.Windows.Forms.Label
    Public WithEvents _Label6_2 As System.Windows.Forms.Label
    Public WithEvents FrameAbbina As System.Windows.Forms.GroupBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdCompilaVIES As System.Windows.Forms.Button
    Public WithEvents cmdVIES As System.Windows.Forms.Button
    Public WithEvents optServizi As System.Windows.Forms.RadioButton
    Public WithEvents OptCessione As System.Windows.Forms.RadioButton
    Public WithEvents frameCarattere As System.Windows.Forms.GroupBox
    Public WithEvents comboMastro As System.Windows.Forms.ComboBox
    Public WithEvents cmdApplicaMastro As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents mskMastro As mrTextbox.mrTextbox
    Public WithEvents txtConto As mrTextbox.mrTextbox
    Public WithEvents GridConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents mskGruppo As mrTextbox.mrTextbox
    Public WithEvents txtPIVA_VIES As mrTextbox.mrTextbox
    Public WithEvents labelVIES As System.Windows.Forms.Label
    Public WithEvents lblVerPIVA As System.Windows.Forms.Label
    Public WithEvents LabelMastro As System.Windows.Forms.Label
    Public WithEvents LabelDescriMain As System.Windows.Forms.Label
    Public WithEvents lblDeskCat As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frameMain As System.Windows.Forms.GroupBox
#End Region
End Class
End Namespace
