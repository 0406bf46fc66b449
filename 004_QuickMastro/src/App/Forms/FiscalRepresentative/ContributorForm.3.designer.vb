Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents txtRappFisc_RagioneSoc As mrTextbox.mrTextbox
    Public WithEvents txtRappFisc_IDCodice As mrTextbox.mrTextbox
    Public WithEvents txtRappFisc_CodicePaese As mrTextbox.mrTextbox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents txtStabOrg_NumCivico As mrTextbox.mrTextbox
    Public WithEvents txtStabOrg_Indirizzo As mrTextbox.mrTextbox
    Public WithEvents txtStabOrg_Comune As mrTextbox.mrTextbox
    Public WithEvents txtStabOrg_CAP As mrTextbox.mrTextbox
    Public WithEvents txtStabOrg_Prov As mrTextbox.mrTextbox
    Public WithEvents txtStabOrg_Nazione As mrTextbox.mrTextbox
    Public WithEvents _Label8_11 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _Label8_16 As System.Windows.Forms.Label
    Public WithEvents _Label8_15 As System.Windows.Forms.Label
    Public WithEvents _Label8_14 As System.Windows.Forms.Label
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents txtAnnoRiferimento As mrTextbox.mrTextbox
    Public WithEvents txt_DatiTrasm_Progressivo As mrTextbox.mrTextbox
    Public WithEvents txtURLFile As mrTextbox.mrTextbox
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents txtCognomeContrib As mrTextbox.mrTextbox
    Public WithEvents txtNomeContrib As mrTextbox.mrTextbox
    Public WithEvents txtDenominazioneContrib As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscaleContrib As mrTextbox.mrTextbox
    Public WithEvents txtPartitaIVAContrib As mrTextbox.mrTextbox
    Public WithEvents txt_CodicePaeseContrib As mrTextbox.mrTextbox
    Public WithEvents txt_CedPre_NumCivico As mrTextbox.mrTextbox
    Public WithEvents txt_CedPre_Indirizzo As mrTextbox.mrTextbox
    Public WithEvents txt_CedPre_Comune As mrTextbox.mrTextbox
    Public WithEvents txt_CedPre_CAP As mrTextbox.mrTextbox
    Public WithEvents txt_CedPre_Prov As mrTextbox.mrTextbox
    Public WithEvents txt_CedPre_Nazione As mrTextbox.mrTextbox
    Public WithEvents _Label8_12 As System.Windows.Forms.Label
    Public WithEvents _Label8_10 As System.Windows.Forms.Label
    Public WithEvents _Label8_9 As System.Windows.Forms.Label
    Public WithEvents _Label8_8 As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
#End Region
End Class
End Namespace
