Namespace AccountingTools
Partial Friend Class BankDetailsForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents _OptionSesso_1 As System.Windows.Forms.RadioButton
    Public WithEvents txtRappCodFisc As mrTextbox.mrTextbox
    Public WithEvents txtRappIndirizzo As mrTextbox.mrTextbox
    Public WithEvents txtRappDataNascita As mrTextbox.mrTextbox
    Public WithEvents txtRappCittaNascita As mrTextbox.mrTextbox
    Public WithEvents txtRappNome As mrTextbox.mrTextbox
    Public WithEvents txtRappCognome As mrTextbox.mrTextbox
    Public WithEvents txtRappProvNascita As mrTextbox.mrTextbox
    Public WithEvents txtCodiceCarica As mrTextbox.mrTextbox
    Public WithEvents _Label8_124 As System.Windows.Forms.Label
    Public WithEvents _Label8_101 As System.Windows.Forms.Label
    Public WithEvents _Label8_25 As System.Windows.Forms.Label
    Public WithEvents _Label8_22 As System.Windows.Forms.Label
    Public WithEvents _Label8_21 As System.Windows.Forms.Label
    Public WithEvents _Label8_20 As System.Windows.Forms.Label
    Public WithEvents _Label8_19 As System.Windows.Forms.Label
    Public WithEvents _Label8_23 As System.Windows.Forms.Label
    Public WithEvents _Label8_41 As System.Windows.Forms.Label
    Public WithEvents _Label8_43 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents cmdReloadTitolare As System.Windows.Forms.Button
    Public WithEvents FrameRappLeg As System.Windows.Forms.TabPage
    Public WithEvents chkAppartGruppo As System.Windows.Forms.CheckBox
    Public WithEvents chkCoordEsterno As System.Windows.Forms.CheckBox
    Public WithEvents txtDenomSocDirezione As mrTextbox.mrTextbox
    Public WithEvents txtDenomSocCapoGruppo As mrTextbox.mrTextbox
    Public WithEvents txtISOCapoGruppo As mrTextbox.mrTextbox
    Public WithEvents _Label8_61 As System.Windows.Forms.Label
    Public WithEvents _Label8_36 As System.Windows.Forms.Label
    Public WithEvents _Label8_18 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents chkCapSocIntVers As System.Windows.Forms.CheckBox
    Public WithEvents cmb_RegimeFiscale As System.Windows.Forms.ComboBox
    Public WithEvents cmb_TipoCassaPrev As System.Windows.Forms.ComboBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Frame16 As System.Windows.Forms.GroupBox
    Public WithEvents chk_InLiquidaz As System.Windows.Forms.CheckBox
    Public WithEvents chk_SocioUnico As System.Windows.Forms.CheckBox
    Public WithEvents chkControlliAbbCEE As System.Windows.Forms.CheckBox
    Public WithEvents cmdReload As System.Windows.Forms.Button
    Public WithEvents _cmdOK_3 As System.Windows.Forms.Button
    Public WithEvents _cmdCancel_3 As System.Windows.Forms.Button
    Public WithEvents _txtIntestazione_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIntestazione_1 As mrTextbox.mrTextbox
    Public WithEvents _txtIntestazione_2 As mrTextbox.mrTextbox
    Public WithEvents _txtIntestazione_3 As mrTextbox.mrTextbox
    Public WithEvents _txtIntestazione_4 As mrTextbox.mrTextbox
    Public WithEvents _txtIntestazione_5 As mrTextbox.mrTextbox
    Public WithEvents _txtRappLegale_0 As mrTextbox.mrTextbox
#End Region
End Class
End Namespace
