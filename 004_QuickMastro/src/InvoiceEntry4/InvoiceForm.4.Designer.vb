Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_1 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_2 As mrTextbox.mrTextbox
    Public WithEvents CeeCodeBox As mrTextbox.mrTextbox
    Public WithEvents Label54 As System.Windows.Forms.Label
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
    Public WithEvents txtID_Desti As mrTextbox.mrTextbox
    Public WithEvents Label56 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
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
    Public WithEvents txtIntestaCC As mrTextbox.mrTextbox
    Public WithEvents txtCIN As mrTextbox.mrTextbox
End Class
End Namespace
