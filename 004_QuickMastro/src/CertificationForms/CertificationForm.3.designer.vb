Namespace CertificationForms
Partial Class CertificationForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents Label47 As System.Windows.Forms.Label
	Public WithEvents Label48 As System.Windows.Forms.Label
	Public WithEvents Label49 As System.Windows.Forms.Label
	Public WithEvents Label39 As System.Windows.Forms.Label
	Public WithEvents _Label8_3 As System.Windows.Forms.Label
	Public WithEvents _Label8_4 As System.Windows.Forms.Label
	Public WithEvents Label50 As System.Windows.Forms.Label
	Public WithEvents Frame11 As System.Windows.Forms.GroupBox
	Public WithEvents txtSez_B_Cellulare As mrTextbox.mrTextbox
	Public WithEvents txtSez_B_Email As mrTextbox.mrTextbox
	Public WithEvents txtSez_B_CodFiscIntermed As mrTextbox.mrTextbox
	Public WithEvents txtSez_B_CodSedeEntratel As mrTextbox.mrTextbox
	Public WithEvents txtSez_B_FirmaSosti As mrTextbox.mrTextbox
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label36 As System.Windows.Forms.Label
	Public WithEvents Label35 As System.Windows.Forms.Label
	Public WithEvents Label30 As System.Windows.Forms.Label
	Public WithEvents Label26 As System.Windows.Forms.Label
	Public WithEvents Frame7 As System.Windows.Forms.GroupBox
	Public WithEvents txtCodFiscRichiede_CT As mrTextbox.mrTextbox
	Public WithEvents txtEmail_CT As mrTextbox.mrTextbox
	Public WithEvents txtTelefono_CT As mrTextbox.mrTextbox
	Public WithEvents Label29 As System.Windows.Forms.Label
	Public WithEvents Label28 As System.Windows.Forms.Label
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents Frame10 As System.Windows.Forms.GroupBox
	Public WithEvents optSezA_Entratel As System.Windows.Forms.RadioButton
	Public WithEvents optSezA_Fisconline As System.Windows.Forms.RadioButton
	Public WithEvents txtSez_A_CodEntratel As mrTextbox.mrTextbox
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Frame8 As System.Windows.Forms.GroupBox
	Public WithEvents FrameCT As System.Windows.Forms.Panel
	Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents txtProvFiscPost_Dipende As mrTextbox.mrTextbox
	Public WithEvents txtComuneFiscalePost_Dipende As mrTextbox.mrTextbox
	Public WithEvents txtCodComunePost_Dipende As mrTextbox.mrTextbox
	Public WithEvents txtFusioneComFiscalePost_Dipende As mrTextbox.mrTextbox
	Public WithEvents _Label8_17 As System.Windows.Forms.Label
	Public WithEvents _Label8_12 As System.Windows.Forms.Label
	Public WithEvents _Label8_11 As System.Windows.Forms.Label
	Public WithEvents _Label8_10 As System.Windows.Forms.Label
	Public WithEvents FrameDomSucc As System.Windows.Forms.GroupBox
	Public WithEvents txtProvFiscPre_Dipende As mrTextbox.mrTextbox
	Public WithEvents txtComuneFiscalePre_Dipende As mrTextbox.mrTextbox
	Public WithEvents txtCodComunePre_Dipende As mrTextbox.mrTextbox
	Public WithEvents txtFusioneComFiscalePre_Dipende As mrTextbox.mrTextbox
	Public WithEvents _Label8_16 As System.Windows.Forms.Label
	Public WithEvents _Label8_9 As System.Windows.Forms.Label
	Public WithEvents _Label8_8 As System.Windows.Forms.Label
	Public WithEvents _Label8_5 As System.Windows.Forms.Label
#End Region
End Class
End Namespace
