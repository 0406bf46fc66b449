Namespace Invoicing8
Partial Friend Class InvoiceSettingsForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "

    Public WithEvents txtDTSeriale As mrTextbox.mrTextbox
    Public WithEvents txtNumOrdini As mrTextbox.mrTextbox
    Public WithEvents txtOrdiniSeriale As mrTextbox.mrTextbox
    Public WithEvents txtCopieFT As mrTextbox.mrTextbox
    Public WithEvents txtCopieDDT As mrTextbox.mrTextbox
    Public WithEvents txtCopieORD As mrTextbox.mrTextbox
    Public WithEvents txtNomeRegistro As mrTextbox.mrTextbox
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents _Label8_2 As System.Windows.Forms.Label
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents _Label6_0 As System.Windows.Forms.Label
    Public WithEvents _Label2_4 As System.Windows.Forms.Label
    Public WithEvents _Label22_0 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents _Label24_0 As System.Windows.Forms.Label
    Public WithEvents _Label24_4 As System.Windows.Forms.Label
    Public WithEvents _Label24_8 As System.Windows.Forms.Label
    Public WithEvents _Label22_4 As System.Windows.Forms.Label
    Public WithEvents FrameNumerazione As System.Windows.Forms.GroupBox
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents txtCodRicDefault As mrTextbox.mrTextbox
    Public WithEvents txtCodRicContributi As mrTextbox.mrTextbox
    Public WithEvents txtDeskCodRic As mrTextbox.mrTextbox
    Public WithEvents txtDeskCodRicContrib As mrTextbox.mrTextbox
    Public WithEvents txtDeskCodRicRiv As mrTextbox.mrTextbox
    Public WithEvents txtCodRitenute As mrTextbox.mrTextbox
    Public WithEvents txtDeskDebitoRit As mrTextbox.mrTextbox
    Public WithEvents txtCodTrattenute As mrTextbox.mrTextbox
    Public WithEvents txtDeskCreditoTratt As mrTextbox.mrTextbox
    Public WithEvents txtCodRicRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtCodCostoArticoli As mrTextbox.mrTextbox
    Public WithEvents txtDeskCodCostoArticoli As mrTextbox.mrTextbox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents _Label8_4 As System.Windows.Forms.Label
    Public WithEvents FrameConti As System.Windows.Forms.GroupBox
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents chkSplitPayment As CheckBox
    Public WithEvents OptENASARCO As RadioButton
#End Region
End Class
End Namespace
