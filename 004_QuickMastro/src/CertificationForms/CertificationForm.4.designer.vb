Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents FrameDomPrec As System.Windows.Forms.GroupBox
    Public WithEvents txtNome_Dipende As mrTextbox.mrTextbox
    Public WithEvents txtCognome_Dipende As mrTextbox.mrTextbox
    Public WithEvents txtCodFisc_Dipende As mrTextbox.mrTextbox
    Public WithEvents txtNatoIl_Dipende As mrTextbox.mrTextbox
    Public WithEvents txtComuneNasc_Dipende As mrTextbox.mrTextbox
    Public WithEvents txtProvNasc_Dipende As mrTextbox.mrTextbox
    Public WithEvents OptionFemmina_Dipende As System.Windows.Forms.RadioButton
    Public WithEvents OptionMaschio_Dipende As System.Windows.Forms.RadioButton
    Public WithEvents txtCatParticolari As mrTextbox.mrTextbox
    Public WithEvents txtEventiEcc As mrTextbox.mrTextbox
    Public WithEvents txtCasiEsclusione As mrTextbox.mrTextbox
    Public WithEvents txtStatoEstero As mrTextbox.mrTextbox
    Public WithEvents _Label8_18 As System.Windows.Forms.Label
    Public WithEvents _Label8_15 As System.Windows.Forms.Label
    Public WithEvents _Label8_14 As System.Windows.Forms.Label
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents _Label8_2 As System.Windows.Forms.Label
    Public WithEvents _Label8_6 As System.Windows.Forms.Label
    Public WithEvents _Label8_7 As System.Windows.Forms.Label
    Public WithEvents FrameDatiDipendente As System.Windows.Forms.GroupBox
    Public WithEvents txtCodFiscale_Rapp_ANA As mrTextbox.mrTextbox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Frame13 As System.Windows.Forms.GroupBox
    Public WithEvents chkNonResidShumacker As System.Windows.Forms.CheckBox
    Public WithEvents txtIndirizzoEstero As mrTextbox.mrTextbox
    Public WithEvents txtCodIdentFiscEstero As mrTextbox.mrTextbox
    Public WithEvents txtCodStatoEstero As mrTextbox.mrTextbox
    Public WithEvents txtLocalitaEstera As mrTextbox.mrTextbox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents flexAnagrafica As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents FrameAnagrafici As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents flexLavAutonomi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents FrameLavAutonomo As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents txtCF_2Mille_CodPartito As mrTextbox.mrTextbox
    Public WithEvents Label57 As System.Windows.Forms.Label
    Public WithEvents Frame20 As System.Windows.Forms.GroupBox
#End Region
End Class
End Namespace
