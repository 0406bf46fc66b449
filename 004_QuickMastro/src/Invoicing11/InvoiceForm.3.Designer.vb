Namespace Invoicing11
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents CeeLabel As System.Windows.Forms.Label
	Public WithEvents lblConto As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents frameClifornitore As System.Windows.Forms.Panel
	Public WithEvents _ssTabIntesta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cmbSelDestinatario As System.Windows.Forms.ComboBox
    Public WithEvents cmdMappaSpedizione As System.Windows.Forms.Button
    Public WithEvents txtDestina0 As mrTextbox.mrTextbox
	Public WithEvents txtIndirizzoDesti0 As mrTextbox.mrTextbox
	Public WithEvents txtIndirizzoDesti1 As mrTextbox.mrTextbox
	Public WithEvents txtIndirizzoDesti2 As mrTextbox.mrTextbox
	Public WithEvents txtDestina1 As mrTextbox.mrTextbox
	Public WithEvents Label56 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents FrameDestinatario As System.Windows.Forms.Panel
	Public WithEvents _ssTabIntesta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents chkScontoNonApplicato As System.Windows.Forms.CheckBox
    Public WithEvents cmdSconto As System.Windows.Forms.Button
    Public WithEvents cmbContoBancarioPG As System.Windows.Forms.ComboBox
    Public WithEvents cmbPagamento As System.Windows.Forms.ComboBox
    Public WithEvents cmdRegModPag As System.Windows.Forms.Button
    Public WithEvents txtCodPagamento As mrTextbox.mrTextbox
	Public WithEvents txtDeskCodPagamento As mrTextbox.mrTextbox
	Public WithEvents txtAliqSconto As mrTextbox.mrTextbox
	Public WithEvents txtImpMinSconto As mrTextbox.mrTextbox
	Public WithEvents Label58 As System.Windows.Forms.Label
	Public WithEvents Label57 As System.Windows.Forms.Label
	Public WithEvents Label51 As System.Windows.Forms.Label
	Public WithEvents Label36 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents FramePG As System.Windows.Forms.Panel
	Public WithEvents _ssTabIntesta_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents ssTAB_FT_HEADER As System.Windows.Forms.TabControl
    Public WithEvents CopyInvoiceButton As System.Windows.Forms.Button
    Public WithEvents chkIVAPredefinita As System.Windows.Forms.CheckBox
    Public WithEvents cmdAgente As System.Windows.Forms.Button
    Public WithEvents cmdRegVettore As System.Windows.Forms.Button
    Public WithEvents cmbVettore As System.Windows.Forms.ComboBox
    Public WithEvents txtDataSped As mrTextbox.mrTextbox
	Public WithEvents txtChange_Val As mrTextbox.mrTextbox
	Public WithEvents txtChange_ISO As mrTextbox.mrTextbox
	Public WithEvents txtCodIVAPredf As mrTextbox.mrTextbox
#End Region 
End Class
End Namespace
