Namespace AccountingTools
Partial Class BankDetailsForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents txtCodRitAccFV As mrTextbox.mrTextbox
    Public WithEvents txtCodRitAccFA As mrTextbox.mrTextbox
    Public WithEvents txtCodAltreRitFV As mrTextbox.mrTextbox
    Public WithEvents txtCodAltreRitFA As mrTextbox.mrTextbox
    Public WithEvents txtDebitoIVAMinimo As mrTextbox.mrTextbox
    Public WithEvents txtLimiteBollo As mrTextbox.mrTextbox
    Public WithEvents txtImportoBollo As mrTextbox.mrTextbox
    Public WithEvents Label31 As Label
    Public WithEvents _Label8_126 As Label
    Public WithEvents Label13 As Label
    Public WithEvents _Label8_91 As Label
    Public WithEvents _Label2_2 As Label
    Public WithEvents _Label2_1 As Label
    Public WithEvents lblHelpIVA As Label
    Public WithEvents lblHelpCredIVA As Label
    Public WithEvents lblHelpProrata As Label
    Public WithEvents _Label2_0 As Label
    Public WithEvents _Label2_3 As Label
    Public WithEvents _Label8_74 As Label
    Public WithEvents _Label8_13 As Label
    Public WithEvents _Label8_12 As Label
    Public WithEvents _Label8_11 As Label
    Public WithEvents _Label8_8 As Label
    Public WithEvents _Label8_9 As Label
    Public WithEvents _Label8_10 As Label
    Public WithEvents _Label8_14 As Label
    Public WithEvents _Label8_7 As Label
    Public WithEvents _Label8_29 As Label
    Public WithEvents _Label8_30 As Label
    Public WithEvents FrameIVA As Panel
    Public WithEvents _SSTab1_TabPage1 As TabPage
    Public WithEvents _cmdOK_2 As Button
    Public WithEvents _cmdCancel_2 As Button
    Public WithEvents txtScrittureIndirizzo As mrTextbox.mrTextbox
    Public WithEvents txtScrittureRagione As mrTextbox.mrTextbox
    Public WithEvents txtScrittureCodFiscale As mrTextbox.mrTextbox
    Public WithEvents txtScrittureNome As mrTextbox.mrTextbox
    Public WithEvents txtScrittureCodCarica As mrTextbox.mrTextbox
    Public WithEvents _Label8_56 As Label
    Public WithEvents _Label8_17 As Label
    Public WithEvents LblDestinatarioScritture As Label
    Public WithEvents _Label8_26 As Label
    Public WithEvents _Label8_27 As Label
    Public WithEvents _Label8_28 As Label
    Public WithEvents Frame5 As GroupBox
    Public Shadows WithEvents HelpButton As Button
    Public WithEvents _OptionSesso_0 As RadioButton
#End Region
End Class
End Namespace
