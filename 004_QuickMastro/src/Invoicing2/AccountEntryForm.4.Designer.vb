Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form
    Public WithEvents _Label8_17 As System.Windows.Forms.Label
    Public WithEvents _Label8_16 As System.Windows.Forms.Label
    Public WithEvents _Label8_15 As System.Windows.Forms.Label
    Public WithEvents _Label8_14 As System.Windows.Forms.Label
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    Public WithEvents _Label8_12 As System.Windows.Forms.Label
    Public WithEvents _Label8_5 As System.Windows.Forms.Label
    Public WithEvents frameAnaFT As System.Windows.Forms.Panel
    Public WithEvents TabFattura As System.Windows.Forms.TabPage
    Public WithEvents cmbScadForni1 As System.Windows.Forms.ComboBox
    Public WithEvents cmbScadForni3 As System.Windows.Forms.ComboBox
    Public WithEvents cmbScadForni2 As System.Windows.Forms.ComboBox
    Public WithEvents cmbScadForni4 As System.Windows.Forms.ComboBox
    Public WithEvents txtRiferimento1 As mrTextbox.mrTextbox
    Public WithEvents txtRiferimento2 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRataForni1 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRataForni2 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRataForni3 As mrTextbox.mrTextbox
    Public WithEvents txtAliqRataForni4 As mrTextbox.mrTextbox
    Public WithEvents txtForniIntesta As mrTextbox.mrTextbox
    Public WithEvents txtForniCIN As mrTextbox.mrTextbox
    Public WithEvents txtForniCAB As mrTextbox.mrTextbox
    Public WithEvents txtForniABI As mrTextbox.mrTextbox
    Public WithEvents txtForniCC As mrTextbox.mrTextbox
    Public WithEvents txtIBANForni As mrTextbox.mrTextbox
    Public WithEvents txtEBANForni As mrTextbox.mrTextbox
    Public WithEvents _Label8_28 As System.Windows.Forms.Label
    Public WithEvents _Label8_27 As System.Windows.Forms.Label
    Public WithEvents _Label8_31 As System.Windows.Forms.Label
    Public WithEvents _Label8_30 As System.Windows.Forms.Label
    Public WithEvents _Label8_39 As System.Windows.Forms.Label
    Public WithEvents _Label8_34 As System.Windows.Forms.Label
    Public WithEvents _Label8_33 As System.Windows.Forms.Label
    Public WithEvents _Label5_10 As System.Windows.Forms.Label
    Public WithEvents _Label5_9 As System.Windows.Forms.Label
    Public WithEvents _Label5_8 As System.Windows.Forms.Label
    Public WithEvents _Label5_7 As System.Windows.Forms.Label
    Public WithEvents _Label8_32 As System.Windows.Forms.Label
    Public WithEvents _labl88_0 As System.Windows.Forms.Label
    Public WithEvents _Label8_29 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents TabPagForni As System.Windows.Forms.TabPage
    Public WithEvents cmdDeleteRowDesti As System.Windows.Forms.Button
    Public WithEvents flexDestinatari As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FrameDestinatari As System.Windows.Forms.Panel
    Public WithEvents TabDestina As System.Windows.Forms.TabPage
    Public WithEvents txtRappFisc_Denom As mrTextbox.mrTextbox
    Public WithEvents txtRappFisc_IdCodice As mrTextbox.mrTextbox
    Public WithEvents txtRappFisc_IdPaese As mrTextbox.mrTextbox
    Public WithEvents txtRappFisc_Cognome As mrTextbox.mrTextbox
End Class
End Namespace
