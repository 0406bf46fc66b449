Namespace Invoicing8
Partial Friend Class InvoiceSettingsForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents OptContributiIntegrativi As System.Windows.Forms.RadioButton
    Public WithEvents chkTrattContrib As System.Windows.Forms.CheckBox
    Public WithEvents chkContrIVA As System.Windows.Forms.CheckBox
    Public WithEvents chkContriRit As System.Windows.Forms.CheckBox
    Public WithEvents txtAliqContrib As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifContrib As mrTextbox.mrTextbox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label12c As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents RivalsaVatCheck As System.Windows.Forms.CheckBox
    Public WithEvents RivalsaWithholdingCheck As System.Windows.Forms.CheckBox
    Public WithEvents chkRivContrib As System.Windows.Forms.CheckBox
    Public WithEvents txtAliqRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifRivalsa As mrTextbox.mrTextbox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label8a As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents txtAliqRitAcc As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifRitenuta As mrTextbox.mrTextbox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label9u As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents txtAliqIVA As mrTextbox.mrTextbox
    Public WithEvents Label6g As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents txtEsenzRivalsa As mrTextbox.mrTextbox
    Public WithEvents Label9c As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents chkIVAEsigDiff As System.Windows.Forms.CheckBox
    Public WithEvents txtDeskCONTRIBUTI As mrTextbox.mrTextbox
    Public WithEvents txtDeskRIVALSA As mrTextbox.mrTextbox
    Public WithEvents txtDeskIVADIFFERITA As mrTextbox.mrTextbox
    Public WithEvents txtDeskAvvFattura As mrTextbox.mrTextbox
    Public WithEvents Label6dd As System.Windows.Forms.Label
    Public WithEvents DeskPrimaryLabel As System.Windows.Forms.Label
    Public WithEvents lblAvvisoFatturaf As System.Windows.Forms.Label
    Public WithEvents Label6jj As System.Windows.Forms.Label
    Public WithEvents FrameParametriFiscali As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.Panel
#End Region
End Class
End Namespace
