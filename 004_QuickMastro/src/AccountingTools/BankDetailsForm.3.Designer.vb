Namespace AccountingTools
Partial Class BankDetailsForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _Label8_114 As Label
    Public WithEvents _Label8_113 As Label
    Public WithEvents _FrameBanca_3 As GroupBox
    Public WithEvents _ssTabBanche_TabPage3 As TabPage
    Public WithEvents _txtCAB_4 As mrTextbox.mrTextbox
    Public WithEvents _txtABI_4 As mrTextbox.mrTextbox
    Public WithEvents _txtNumCC_4 As mrTextbox.mrTextbox
    Public WithEvents _txtIBAN_4 As mrTextbox.mrTextbox
    Public WithEvents _txtBIC_4 As mrTextbox.mrTextbox
    Public WithEvents _txtIstitutoFinanziario_4 As mrTextbox.mrTextbox
    Public WithEvents _Label8_125 As Label
    Public WithEvents _Label8_122 As Label
    Public WithEvents _Label8_121 As Label
    Public WithEvents _Label8_120 As Label
    Public WithEvents _Label8_119 As Label
    Public WithEvents _Label8_118 As Label
    Public WithEvents _FrameBanca_4 As GroupBox
    Public WithEvents _ssTabBanche_TabPage4 As TabPage
    Public WithEvents ssTabBanche As TabControl
    Public WithEvents cmdReloadAnagrafica As Button
    Public WithEvents _cmdCancel_0 As Button
    Public WithEvents _cmdOK_0 As Button
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtSTATO As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzo As mrTextbox.mrTextbox
    Public WithEvents txtCitta As mrTextbox.mrTextbox
    Public WithEvents txtNazione As mrTextbox.mrTextbox
    Public WithEvents txtCCIAANum As mrTextbox.mrTextbox
    Public WithEvents txtIscrizAlboCoop As mrTextbox.mrTextbox
    Public WithEvents txtCAP As mrTextbox.mrTextbox
    Public WithEvents txtCodAttivita As mrTextbox.mrTextbox
    Public WithEvents txtDescriAttivita As mrTextbox.mrTextbox
    Public WithEvents txtUbicazione As mrTextbox.mrTextbox
    Public WithEvents txtProvincia As mrTextbox.mrTextbox
    Public WithEvents txtTelefono As mrTextbox.mrTextbox
    Public WithEvents txtFax As mrTextbox.mrTextbox
    Public WithEvents txtREA As mrTextbox.mrTextbox
    Public WithEvents txtRegImprese As mrTextbox.mrTextbox
    Public WithEvents txtCodiceCIAA As mrTextbox.mrTextbox
    Public WithEvents txtUbiCitta As mrTextbox.mrTextbox
    Public WithEvents txtUbiCap As mrTextbox.mrTextbox
    Public WithEvents txtUbiProv As mrTextbox.mrTextbox
    Public WithEvents txtUnitaLocale As mrTextbox.mrTextbox
    Public WithEvents txtEmailPEC As mrTextbox.mrTextbox
    Public WithEvents txtFormaGiuridica As mrTextbox.mrTextbox
    Public WithEvents txtNumCivico As mrTextbox.mrTextbox
    Public WithEvents txtCodDestiSDI As mrTextbox.mrTextbox
    Public WithEvents _Label8_129 As Label
End Class
End Namespace
