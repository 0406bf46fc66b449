Namespace Invoicing4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
	Public WithEvents FramePagamento As System.Windows.Forms.GroupBox
	Public WithEvents chkNoScadAliq As System.Windows.Forms.CheckBox
	Public WithEvents chkScade3 As System.Windows.Forms.CheckBox
	Public WithEvents chkScade2 As System.Windows.Forms.CheckBox
	Public WithEvents chkScade1 As System.Windows.Forms.CheckBox
	Public WithEvents chkScade0 As System.Windows.Forms.CheckBox
	Public WithEvents txtScade0 As mrTextbox.mrTextbox
	Public WithEvents txtScade1 As mrTextbox.mrTextbox
	Public WithEvents txtScade2 As mrTextbox.mrTextbox
	Public WithEvents txtScade3 As mrTextbox.mrTextbox
	Public WithEvents txtRataScad0 As mrTextbox.mrTextbox
	Public WithEvents txtRataScad1 As mrTextbox.mrTextbox
	Public WithEvents txtRataScad2 As mrTextbox.mrTextbox
	Public WithEvents txtRataScad3 As mrTextbox.mrTextbox
	Public WithEvents txtAliqRata0 As mrTextbox.mrTextbox
	Public WithEvents txtAliqRata1 As mrTextbox.mrTextbox
	Public WithEvents txtAliqRata2 As mrTextbox.mrTextbox
	Public WithEvents txtAliqRata3 As mrTextbox.mrTextbox
	Public WithEvents _Label8_18 As System.Windows.Forms.Label
	Public WithEvents Label32 As System.Windows.Forms.Label
	Public WithEvents Label30 As System.Windows.Forms.Label
	Public WithEvents lblGiorni3 As System.Windows.Forms.Label
	Public WithEvents lblGiorni2 As System.Windows.Forms.Label
	Public WithEvents lblGiorni1 As System.Windows.Forms.Label
	Public WithEvents lblGiorni0 As System.Windows.Forms.Label
	Public WithEvents FrameScadenze As System.Windows.Forms.GroupBox
	Public WithEvents chkScadModPg As System.Windows.Forms.CheckBox
	Public WithEvents chkMultiConListini As System.Windows.Forms.CheckBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
#End Region
End Class
End Namespace
