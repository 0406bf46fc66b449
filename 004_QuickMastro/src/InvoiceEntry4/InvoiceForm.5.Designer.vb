Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents txtABI As mrTextbox.mrTextbox
    Public WithEvents AccountNumberText As mrTextbox.mrTextbox
    Public WithEvents txtIBAN As mrTextbox.mrTextbox
    Public WithEvents txtCAB As mrTextbox.mrTextbox
    Public WithEvents txtDichiarazioneIntento As mrTextbox.mrTextbox
    Public WithEvents txtScadenzaDichiarazione As mrTextbox.mrTextbox
    Public WithEvents txtDichiaraImportoMax As mrTextbox.mrTextbox
    Public WithEvents txtDataDichiarazione As mrTextbox.mrTextbox
    Public WithEvents _Label8_50 As System.Windows.Forms.Label
    Public WithEvents _Label8_52 As System.Windows.Forms.Label
    Public WithEvents _Label8_49 As System.Windows.Forms.Label
    Public WithEvents _Label8_51 As System.Windows.Forms.Label
    Public WithEvents _Label8_20 As System.Windows.Forms.Label
    Public WithEvents _labl88_21 As System.Windows.Forms.Label
    Public WithEvents _Label8_22 As System.Windows.Forms.Label
    Public WithEvents _Label8_23 As System.Windows.Forms.Label
    Public WithEvents _Label8_25 As System.Windows.Forms.Label
    Public WithEvents _Label8_21 As System.Windows.Forms.Label
    Public WithEvents frameBancaCliente As System.Windows.Forms.Panel
    Public WithEvents _ssTabIntesta_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents ssTAB_FT_HEADER As System.Windows.Forms.TabControl
    Public WithEvents CopyInvoiceButton As System.Windows.Forms.Button
    Public WithEvents chkIVAPredefinita As System.Windows.Forms.CheckBox
    Public WithEvents cmdAgente As System.Windows.Forms.Button
    Public WithEvents cmdRegVettore As System.Windows.Forms.Button
    Public WithEvents cmbVettore As System.Windows.Forms.ComboBox
    Public WithEvents txtDataSped As mrTextbox.mrTextbox
    Public WithEvents txtOraSpediz As mrTextbox.mrTextbox
    Public WithEvents txtChange_Val As mrTextbox.mrTextbox
    Public WithEvents txtChange_ISO As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAPredf As mrTextbox.mrTextbox
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents lblAgente As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents FramePagamento As GroupBox
    Public WithEvents chkNoScadAliq As CheckBox
    Public WithEvents chkScade3 As CheckBox
    Public WithEvents chkScade2 As CheckBox
    Public WithEvents chkScade1 As CheckBox
    Public WithEvents chkScade0 As CheckBox
    Public WithEvents txtScade0 As mrTextbox.mrTextbox
    Public WithEvents txtScade1 As mrTextbox.mrTextbox
    Public WithEvents txtScade2 As mrTextbox.mrTextbox
    Public WithEvents txtScade3 As mrTextbox.mrTextbox
#End Region
End Class
End Namespace
