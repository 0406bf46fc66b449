Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents OptTipologiaSost As System.Windows.Forms.RadioButton
    Public WithEvents OptTipologiaOrd As System.Windows.Forms.RadioButton
    Public WithEvents txtAnnoCU As mrTextbox.mrTextbox
    Public WithEvents txtProtSostituire As mrTextbox.mrTextbox
    Public WithEvents txtProtocolloDocumento As mrTextbox.mrTextbox
    Public WithEvents txtEventiEccezionali As mrTextbox.mrTextbox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents LabelProtocollo As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents FrameTipologia As System.Windows.Forms.GroupBox
    Public WithEvents chkFirmaComunicazione As System.Windows.Forms.CheckBox
    Public WithEvents txtNumCertLavDipendente As mrTextbox.mrTextbox
    Public WithEvents txtQuadroCT As mrTextbox.mrTextbox
    Public WithEvents txtNumCertLavAutonomo As mrTextbox.mrTextbox
    Public WithEvents txtFirmaComunicazione1 As mrTextbox.mrTextbox
    Public WithEvents txtFirmaComunicazione2 As mrTextbox.mrTextbox
    Public WithEvents LabelHelpFRONTE As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents FrameIntesta As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents chkFirmaSostImposta As System.Windows.Forms.CheckBox
    Public WithEvents txtData_ANA As mrTextbox.mrTextbox
    Public WithEvents txtFirmaDelSostituto1 As mrTextbox.mrTextbox
    Public WithEvents txtFirmaDelSostituto2 As mrTextbox.mrTextbox
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    Public WithEvents Frame16 As System.Windows.Forms.GroupBox
    Public WithEvents txtComune_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtNome_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtCognome_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtCodFisc_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtEmail_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtTelefono_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtCodSede_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtCodAttiv_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtProv_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtCAP_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzo_DatLav As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscSubentrante As mrTextbox.mrTextbox
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents lblRagione As System.Windows.Forms.Label
    Public WithEvents Label44 As Label
    Public WithEvents Label45 As Label
    Public WithEvents Label46 As Label
#End Region
End Class
End Namespace
