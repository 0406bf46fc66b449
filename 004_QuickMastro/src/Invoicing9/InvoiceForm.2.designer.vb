Namespace Invoicing9
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents ssTAB_FT_CORPO As System.Windows.Forms.TabControl
    Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
    Public WithEvents cmdEraseAllegato As Button
    Public WithEvents frameAllegati As GroupBox
    Public WithEvents cmdLastDoc As Button
    Public WithEvents cmdShowAllegatoCliente As Button
    Public WithEvents mskDeskContoExtra As mrTextbox.mrTextbox
    Public WithEvents cmdIOSS As Button
    Public WithEvents chkRicercaEan As CheckBox
    Public WithEvents cmbListino As ComboBox
    Public WithEvents cmdGoogleMapStrada As Button
    Public WithEvents cmdNewCliente As Button
    Public WithEvents cmdPromemoria As Button
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_1 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_2 As mrTextbox.mrTextbox
    Public WithEvents CeeBox2 As mrTextbox.mrTextbox
    Public WithEvents Label54 As Label
    Public WithEvents CeeLabel2 As Label
    Public WithEvents lblConto As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label14 As Label
    Public WithEvents Label11 As Label
    Public WithEvents frameClifornitore As Panel
    Public WithEvents _ssTabIntesta_TabPage0 As TabPage
    Public WithEvents cmbSelDestinatario As ComboBox
    Public WithEvents cmdMappaSpedizione As Button
    Public WithEvents txtDestina0 As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzoDesti0 As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzoDesti1 As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzoDesti2 As mrTextbox.mrTextbox
    Public WithEvents txtDestina1 As mrTextbox.mrTextbox
    Public WithEvents Label56 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label27 As Label
    Public WithEvents FrameDestinatario As Panel
    Public WithEvents _ssTabIntesta_TabPage1 As TabPage
    Public WithEvents chkScontoNonApplicato As CheckBox
    Public WithEvents cmdSconto As Button
End Class
End Namespace
