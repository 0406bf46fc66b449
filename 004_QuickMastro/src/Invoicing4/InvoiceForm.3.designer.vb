Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDestina0 As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzoDesti0 As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzoDesti1 As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzoDesti2 As mrTextbox.mrTextbox
    Public WithEvents txtDestina1 As mrTextbox.mrTextbox
    Public WithEvents txtID_Desti As mrTextbox.mrTextbox
    Public WithEvents Label56 As Label
    Public WithEvents Label55 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label27 As Label
    Public WithEvents FrameDestinatario As Panel
    Public WithEvents _ssTabIntesta_TabPage1 As TabPage
    Public WithEvents chkScontoNonApplicato As CheckBox
    Public WithEvents cmdSconto As Button
    Public WithEvents cmbContoBancarioPG As ComboBox
    Public WithEvents cmbPagamento As ComboBox
    Public WithEvents cmdRegModPag As Button
    Public WithEvents txtCodPagamento As mrTextbox.mrTextbox
    Public WithEvents txtDeskCodPagamento As mrTextbox.mrTextbox
    Public WithEvents txtAliqSconto As mrTextbox.mrTextbox
    Public WithEvents txtImpMinSconto As mrTextbox.mrTextbox
    Public WithEvents Label58 As Label
    Public WithEvents Label57 As Label
    Public WithEvents Label51 As Label
    Public WithEvents Label36 As Label
    Public WithEvents Label2 As Label
    Public WithEvents FramePG As Panel
    Public WithEvents _ssTabIntesta_TabPage2 As TabPage
    Public WithEvents txtIntestaCC As mrTextbox.mrTextbox
    Public WithEvents txtCIN As mrTextbox.mrTextbox
    Public WithEvents txtABI As mrTextbox.mrTextbox
    Public WithEvents AccountNumberBox As mrTextbox.mrTextbox
    Public WithEvents txtIBAN As mrTextbox.mrTextbox
    Public WithEvents txtEBAN As mrTextbox.mrTextbox
    Public WithEvents txtCAB As mrTextbox.mrTextbox
    Public WithEvents _Label8_20 As Label
    Public WithEvents _labl88_21 As Label
    Public WithEvents _Label8_22 As Label
    Public WithEvents _Label8_23 As Label
    Public WithEvents _Label8_25 As Label
    Public WithEvents _Label8_26 As Label
    Public WithEvents _Label8_21 As Label
    Public WithEvents frameBancaCliente As Panel
    Public WithEvents _ssTabIntesta_TabPage3 As TabPage
    Public WithEvents ssTAB_FT_HEADER As TabControl
    Public WithEvents CopyInvoiceHeaderButton As Button
    Public WithEvents chkIVAPredefinita As CheckBox
    Public WithEvents cmdAgente As Button
End Class
End Namespace
