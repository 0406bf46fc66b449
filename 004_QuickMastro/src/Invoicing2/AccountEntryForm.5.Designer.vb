Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents txtRappFisc_Nome As mrTextbox.mrTextbox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents FrameRappFiscale As System.Windows.Forms.GroupBox
    Public WithEvents txtStabOrgIndirizzo As mrTextbox.mrTextbox
    Public WithEvents txtStabOrgProv As mrTextbox.mrTextbox
    Public WithEvents txtStabOrgComune As mrTextbox.mrTextbox
    Public WithEvents txtStabOrgCAP As mrTextbox.mrTextbox
    Public WithEvents txtStabOrgNumCiv As mrTextbox.mrTextbox
    Public WithEvents txtStabOrgNaz As mrTextbox.mrTextbox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents _Label8_45 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents _Label8_44 As System.Windows.Forms.Label
    Public WithEvents _Label8_43 As System.Windows.Forms.Label
    Public WithEvents _Label8_42 As System.Windows.Forms.Label
    Public WithEvents FrameStabOrg As System.Windows.Forms.GroupBox
    Public WithEvents chkRappFisc As System.Windows.Forms.CheckBox
    Public WithEvents chkStabOrg As System.Windows.Forms.CheckBox
    Public WithEvents FrameStabOrgRapp As System.Windows.Forms.Panel
    Public WithEvents TabStabOrg As System.Windows.Forms.TabPage
    Public WithEvents FrameIntento As System.Windows.Forms.Panel
    Public WithEvents TabDichiara As System.Windows.Forms.TabPage
    Public WithEvents SSTab As System.Windows.Forms.TabControl
    Public WithEvents txtCodSDS As System.Windows.Forms.TextBox
    Public WithEvents txtSDS As mrTextbox.mrTextbox
    Public WithEvents FrameSDS As System.Windows.Forms.GroupBox
    Public WithEvents txtAliqIndetraibile As mrTextbox.mrTextbox
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents FrameIndetraibile As System.Windows.Forms.GroupBox
    Public WithEvents txtAliqInd As mrTextbox.mrTextbox
    Public WithEvents _Label5_6 As System.Windows.Forms.Label
    Public WithEvents FrameIndeducibile As System.Windows.Forms.GroupBox
    Public WithEvents txtAliqAmm As mrTextbox.mrTextbox
    Public WithEvents _Label5_5 As System.Windows.Forms.Label
    Public WithEvents FrameAliqAmm As System.Windows.Forms.GroupBox
    Public WithEvents txtCodFondo As mrTextbox.mrTextbox
    Public WithEvents txtFdoDesk As mrTextbox.mrTextbox
    Public WithEvents frameFdoAmm As System.Windows.Forms.GroupBox
    Public WithEvents frameFiscale As System.Windows.Forms.GroupBox
    Public WithEvents btnDare_CEE_ABB As System.Windows.Forms.Button
    Public WithEvents btnAvere_CEE_ABB As System.Windows.Forms.Button
    Public WithEvents btnDare_CEE_ORD As System.Windows.Forms.Button
    Public WithEvents btnAvere_CEE_ORD As System.Windows.Forms.Button
#End Region
End Class
End Namespace
