Namespace BankForms
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents altriSaldoMN As mrTextbox.mrTextbox
    Public WithEvents inailSaldoIL As mrTextbox.mrTextbox
    Public WithEvents _AltriDal_0 As mrTextbox.mrTextbox
    Public WithEvents _AltriAl_0 As mrTextbox.mrTextbox
    Public WithEvents _AltriDal_1 As mrTextbox.mrTextbox
    Public WithEvents _AltriAl_1 As mrTextbox.mrTextbox
    Public WithEvents _inailCodice_0 As mrTextbox.mrTextbox
    Public WithEvents _inailCodice_1 As mrTextbox.mrTextbox
    Public WithEvents _inailCodice_2 As mrTextbox.mrTextbox
    Public WithEvents _inailNumero_0 As mrTextbox.mrTextbox
    Public WithEvents _inailNumero_1 As mrTextbox.mrTextbox
    Public WithEvents _inailNumero_2 As mrTextbox.mrTextbox
    Public WithEvents _inailCC_0 As mrTextbox.mrTextbox
    Public WithEvents _inailCC_1 As mrTextbox.mrTextbox
    Public WithEvents _inailCC_2 As mrTextbox.mrTextbox
    Public WithEvents _inailCausale_0 As mrTextbox.mrTextbox
    Public WithEvents _inailCausale_1 As mrTextbox.mrTextbox
    Public WithEvents _inailCausale_2 As mrTextbox.mrTextbox
    Public WithEvents _inailRiferimento_0 As mrTextbox.mrTextbox
    Public WithEvents _inailRiferimento_1 As mrTextbox.mrTextbox
    Public WithEvents _inailRiferimento_2 As mrTextbox.mrTextbox
    Public WithEvents _inailDebito_0 As mrTextbox.mrTextbox
    Public WithEvents _inailCredito_0 As mrTextbox.mrTextbox
    Public WithEvents _inailDebito_1 As mrTextbox.mrTextbox
    Public WithEvents _inailDebito_2 As mrTextbox.mrTextbox
    Public WithEvents _inailCredito_1 As mrTextbox.mrTextbox
    Public WithEvents _inailCredito_2 As mrTextbox.mrTextbox
    Public WithEvents inailTotI As mrTextbox.mrTextbox
    Public WithEvents inailTotL As mrTextbox.mrTextbox
    Public WithEvents altriTotM As mrTextbox.mrTextbox
    Public WithEvents altriTotN As mrTextbox.mrTextbox
    Public WithEvents _altriDebito_0 As mrTextbox.mrTextbox
    Public WithEvents _altriCredito_0 As mrTextbox.mrTextbox
    Public WithEvents _altriDebito_1 As mrTextbox.mrTextbox
    Public WithEvents _altriCredito_1 As mrTextbox.mrTextbox
    Public WithEvents _altriPosizione_0 As mrTextbox.mrTextbox
    Public WithEvents _altriContributo_0 As mrTextbox.mrTextbox
    Public WithEvents _altriCodice_0 As mrTextbox.mrTextbox
    Public WithEvents _altriEnte_0 As mrTextbox.mrTextbox
    Public WithEvents _altriEnte_1 As mrTextbox.mrTextbox
    Public WithEvents _altriCodice_1 As mrTextbox.mrTextbox
End Class
End Namespace
