Namespace WithholdingTaxForms
Partial Friend Class WithholdingForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtAddRegImp As mrTextbox.mrTextbox
    Public WithEvents txtAddRegSos As mrTextbox.mrTextbox
    Public WithEvents txtAddComRit As mrTextbox.mrTextbox
    Public WithEvents txtAddComImp As mrTextbox.mrTextbox
    Public WithEvents _Label8_14 As System.Windows.Forms.Label
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    Public WithEvents _Label8_7 As System.Windows.Forms.Label
    Public WithEvents _Label8_5 As System.Windows.Forms.Label
    Public WithEvents _Label8_4 As System.Windows.Forms.Label
    Public WithEvents _Label8_21 As System.Windows.Forms.Label
    Public WithEvents _Label8_20 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents chkRegimiNoIrpef As System.Windows.Forms.CheckBox
    Public WithEvents comboCausale As System.Windows.Forms.ComboBox
    Public WithEvents txtTotFatt As mrTextbox.mrTextbox
    Public WithEvents txtCodTributo As mrTextbox.mrTextbox
    Public WithEvents txtNumDoc As mrTextbox.mrTextbox
    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
    Public WithEvents txtIVA As mrTextbox.mrTextbox
    Public WithEvents txtSommeNonSogg As mrTextbox.mrTextbox
    Public WithEvents txtCompensoSoggRit As mrTextbox.mrTextbox
    Public WithEvents txtRitAcconto As mrTextbox.mrTextbox
    Public WithEvents txtImponibile As mrTextbox.mrTextbox
    Public WithEvents txtAmmontareLordo As mrTextbox.mrTextbox
    Public WithEvents txtImportoContrInt As mrTextbox.mrTextbox
    Public WithEvents txtRitImposta As mrTextbox.mrTextbox
    Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
    Public WithEvents txtEsenti As mrTextbox.mrTextbox
    Public WithEvents txtCodiceP6 As mrTextbox.mrTextbox
    Public WithEvents _txtSommeNonSoggSecond As mrTextbox.mrTextbox
    Public WithEvents txtCodiceP6_2 As mrTextbox.mrTextbox
    Public WithEvents _txtSommeNonSoggThird As mrTextbox.mrTextbox
    Public WithEvents txtCodiceP6_3 As mrTextbox.mrTextbox
    Public WithEvents _Label8_26 As System.Windows.Forms.Label
    Public WithEvents _Label8_25 As System.Windows.Forms.Label
    Public WithEvents _Label8_24 As System.Windows.Forms.Label
    Public WithEvents _Label8_23 As System.Windows.Forms.Label
    Public WithEvents lblAliqRit As System.Windows.Forms.Label
    Public WithEvents _Label8_22 As System.Windows.Forms.Label
    Public WithEvents _Label8_18 As System.Windows.Forms.Label
End Class
End Namespace
