Namespace FiscalExport
Partial Friend Class ExportForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents cmdInvio_e_Ricevuta As System.Windows.Forms.Button
    Public WithEvents cmdCreaXML As Button
    Public WithEvents optFarmacia As System.Windows.Forms.RadioButton
    Public WithEvents optMedico As System.Windows.Forms.RadioButton
    Public WithEvents txtCodFiscProp As mrTextbox.mrTextbox
    Public WithEvents txtPIVAProp As mrTextbox.mrTextbox
    Public WithEvents txtCodiceProprietario As mrTextbox.mrTextbox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lblCodFiscPropCifrato As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents _ssTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cmdOpposizione As Button
    Public WithEvents cmbModPagNoTraccia As ComboBox
    Public WithEvents cmdTracciati As Button
    Public WithEvents Label16 As Label
    Public WithEvents Label15 As Label
    Public WithEvents Frame4 As GroupBox
    Public WithEvents cmdApplicaAliqIVA As Button
    Public WithEvents cmbAliqIVA As ComboBox
    Public WithEvents cmdSetPgTracciato As Button
    Public WithEvents cmbPgtoTracciato As ComboBox
    Public WithEvents chkSelezionaTutti As CheckBox
    Public WithEvents cmdSelNumerico As Button
    Public WithEvents txtSelEnd As mrTextbox.mrTextbox
    Public WithEvents txtSelStart As mrTextbox.mrTextbox
    Public WithEvents Label6 As Label
    Public WithEvents FrameSel As GroupBox
    Public WithEvents cmdImportScontrini As Button
    Public WithEvents FrameScontrini As GroupBox
    Public WithEvents cmdSetIntra As Button
    Public WithEvents chkIntramoenia As CheckBox
    Public WithEvents cmdSetTipoOperaz As Button
    Public WithEvents cmbOperazione As ComboBox
    Public WithEvents cmdLegenda As Button
    Public WithEvents cmbTipoSpesa As ComboBox
    Public WithEvents cmdSelezione As Button
    Public WithEvents cmdLoadDatiDaFV As Button
    Public WithEvents FrameImportContabilita As GroupBox
#End Region
End Class
End Namespace
