Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
#End Region
End Class
End Namespace
