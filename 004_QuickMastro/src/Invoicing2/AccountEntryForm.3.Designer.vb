Namespace Invoicing2
Partial Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents cmbPagamento As System.Windows.Forms.ComboBox
    Public WithEvents cmbScadenze4 As System.Windows.Forms.ComboBox
    Public WithEvents cmbScadenze2 As System.Windows.Forms.ComboBox
    Public WithEvents cmbScadenze3 As System.Windows.Forms.ComboBox
    Public WithEvents cmbScadenze1 As System.Windows.Forms.ComboBox
    Public WithEvents txtContoAbbi As mrTextbox.mrTextbox
    Public WithEvents txtDescriAbbi As mrTextbox.mrTextbox
    Public WithEvents txtDestinatario1 As mrTextbox.mrTextbox
    Public WithEvents txtDestinatario2 As mrTextbox.mrTextbox
    Public WithEvents txtDestiIndi As mrTextbox.mrTextbox
    Public WithEvents txtDestiProv As mrTextbox.mrTextbox
    Public WithEvents txtDestiCitta As mrTextbox.mrTextbox
    Public WithEvents txtDestiCap As mrTextbox.mrTextbox
    Public WithEvents txtAliqRata1 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRata2 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRata3 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRata4 As mrTextbox.mrTextbox
    Public WithEvents txtIntestaCC As mrTextbox.mrTextbox
    Public WithEvents txtCIN As mrTextbox.mrTextbox
    Public WithEvents txtCAB As mrTextbox.mrTextbox
    Public WithEvents txtABI As mrTextbox.mrTextbox
    Public WithEvents AccountNumberBox As mrTextbox.mrTextbox
    Public WithEvents txtIBAN As mrTextbox.mrTextbox
    Public WithEvents txtEBAN As mrTextbox.mrTextbox
    Public WithEvents txtAnnotazioni As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAPredf As mrTextbox.mrTextbox
    Public WithEvents txtCodArtiPred As mrTextbox.mrTextbox
    Public WithEvents txtDeskArtiPred As mrTextbox.mrTextbox
    Public WithEvents txtAnnotazioni2 As mrTextbox.mrTextbox
    Public WithEvents _Label8_48 As System.Windows.Forms.Label
    Public WithEvents _Label8_35 As System.Windows.Forms.Label
    Public WithEvents _Label8_26 As System.Windows.Forms.Label
    Public WithEvents _Label8_25 As System.Windows.Forms.Label
    Public WithEvents _Label8_24 As System.Windows.Forms.Label
    Public WithEvents _Label8_19 As System.Windows.Forms.Label
    Public WithEvents _Label8_23 As System.Windows.Forms.Label
    Public WithEvents _Label8_22 As System.Windows.Forms.Label
    Public WithEvents _Label8_21 As System.Windows.Forms.Label
    Public WithEvents _labl88_21 As System.Windows.Forms.Label
    Public WithEvents lblCCBancaCli As System.Windows.Forms.Label
    Public WithEvents _Label5_4 As System.Windows.Forms.Label
    Public WithEvents _Label5_3 As System.Windows.Forms.Label
    Public WithEvents _Label5_2 As System.Windows.Forms.Label
    Public WithEvents _Label5_1 As System.Windows.Forms.Label
    Public WithEvents _Label8_18 As System.Windows.Forms.Label
End Class
End Namespace
