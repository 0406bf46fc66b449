Namespace VatDesk
Partial Class VatDeskForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents fraSample4 As System.Windows.Forms.GroupBox
    Public WithEvents _picOptions_3 As System.Windows.Forms.Panel
    Public WithEvents fraSample3 As System.Windows.Forms.GroupBox
    Public WithEvents _picOptions_2 As System.Windows.Forms.Panel
    Public WithEvents fraSample2 As System.Windows.Forms.GroupBox
    Public WithEvents _picOptions_1 As System.Windows.Forms.Panel
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtDeskBancarie As System.Windows.Forms.TextBox
    Public WithEvents lblDeskCassa As System.Windows.Forms.TextBox
    Public WithEvents lblScorporo As System.Windows.Forms.TextBox
    Public WithEvents txtDeskClienteExtraRevCharge As System.Windows.Forms.TextBox
    Public WithEvents txtDeskTransExtraRevCharge As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIVACassaAcq As System.Windows.Forms.TextBox
    Public WithEvents txtdeskRateiAtt As System.Windows.Forms.TextBox
    Public WithEvents txtdeskRateiPass As System.Windows.Forms.TextBox
    Public WithEvents txtdeskRiscPass As System.Windows.Forms.TextBox
    Public WithEvents txtdeskRiscAtt As System.Windows.Forms.TextBox
    Public WithEvents chkDefaultIndetraibile As System.Windows.Forms.CheckBox
    Public WithEvents lblIVACQ As System.Windows.Forms.TextBox
    Public WithEvents lblIVAVEN As System.Windows.Forms.TextBox
    Public WithEvents lblIVAINDE As System.Windows.Forms.TextBox
    Public WithEvents txtDeskCliCEE As System.Windows.Forms.TextBox
    Public WithEvents txtDeskDogana As System.Windows.Forms.TextBox
    Public WithEvents txtDeskTransitorio As System.Windows.Forms.TextBox
    Public WithEvents txtDeskTransRevCharge As System.Windows.Forms.TextBox
    Public WithEvents txtDeskClienteRevCharge As System.Windows.Forms.TextBox
    Public WithEvents txtDeskTrasportiFAE As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIVADifferita As System.Windows.Forms.TextBox
    Public WithEvents lblIVASaldo As System.Windows.Forms.TextBox
    Public WithEvents txtDeskScadenzario As System.Windows.Forms.TextBox
    Public WithEvents txtIVACQ As mrTextbox.mrTextbox
    Public WithEvents txtIVAVEN As mrTextbox.mrTextbox
    Public WithEvents txtIVAINDE As mrTextbox.mrTextbox
    Public WithEvents txtCodCliCEE As mrTextbox.mrTextbox
    Public WithEvents txtCodDogana As mrTextbox.mrTextbox
    Public WithEvents txtCodTransitorio As mrTextbox.mrTextbox
    Public WithEvents txtCodTransRevCharge As mrTextbox.mrTextbox
    Public WithEvents txtCodClienteRevCharge As mrTextbox.mrTextbox
    Public WithEvents txtCodTrasportiFAE As mrTextbox.mrTextbox
    Public WithEvents txtCodIVADifferita As mrTextbox.mrTextbox
    Public WithEvents txtIVASaldo As mrTextbox.mrTextbox
End Class
End Namespace
