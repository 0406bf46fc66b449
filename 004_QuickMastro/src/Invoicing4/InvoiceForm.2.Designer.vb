Namespace Invoicing4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtEsenzRivalsa As mrTextbox.mrTextbox
    Public WithEvents _Label9_10 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents _Label9_0 As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents FrameParametri As System.Windows.Forms.Panel
    Public WithEvents _SSTab_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents ssTAB_FT_CORPO As System.Windows.Forms.TabControl
    Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
    Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
    Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
    Public WithEvents cmdLastDoc As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegatoCliente As System.Windows.Forms.Button
    Public WithEvents mskDeskContoExtra As mrTextbox.mrTextbox
    Public WithEvents cmdIOSS As System.Windows.Forms.Button
    Public WithEvents chkRicercaEan As System.Windows.Forms.CheckBox
    Public WithEvents cmbListino As System.Windows.Forms.ComboBox
    Public WithEvents cmdGoogleMapStrada As System.Windows.Forms.Button
    Public WithEvents cmdNewCliente As System.Windows.Forms.Button
    Public WithEvents cmdPromemoria As System.Windows.Forms.Button
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_1 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_2 As mrTextbox.mrTextbox
    Public WithEvents CeeCodeBox As mrTextbox.mrTextbox
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents CeeCodeLabel As System.Windows.Forms.Label
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents frameClifornitore As System.Windows.Forms.Panel
    Public WithEvents _ssTabIntesta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cmbSelDestinatario As System.Windows.Forms.ComboBox
    Public WithEvents cmdMappaSpedizione As System.Windows.Forms.Button

End Class
End Namespace
