Namespace CompanyInfo
Partial Friend Class CompanyInfoForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents chk_SocioUnico As System.Windows.Forms.CheckBox
    Public WithEvents chk_InLiquidaz As System.Windows.Forms.CheckBox
    Public WithEvents chkCapSocIntVers As System.Windows.Forms.CheckBox
    Public WithEvents chkCoordEsterno As System.Windows.Forms.CheckBox
    Public WithEvents chkAppartGruppo As System.Windows.Forms.CheckBox
    Public WithEvents txtDenomSocDirezione As mrTextbox.mrTextbox
    Public WithEvents txtDenomSocCapoGruppo As mrTextbox.mrTextbox
    Public WithEvents txtISOCapoGruppo As mrTextbox.mrTextbox
    Public WithEvents _Label8_18 As System.Windows.Forms.Label
    Public WithEvents _Label8_36 As System.Windows.Forms.Label
    Public WithEvents _Label8_61 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents txtIntestazione1 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione2 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione3 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione4 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione5 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione6 As mrTextbox.mrTextbox
    Public WithEvents txtRappLegale2 As mrTextbox.mrTextbox
    Public WithEvents txtCapitaleSociale As mrTextbox.mrTextbox
    Public WithEvents txtFormaGiuridica As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtCCIAANum As mrTextbox.mrTextbox
    Public WithEvents txtREA As mrTextbox.mrTextbox
    Public WithEvents txtRegImprese As mrTextbox.mrTextbox
    Public WithEvents txtCodiceCIAA As mrTextbox.mrTextbox
    Public WithEvents txtIscrizAlboCoop As mrTextbox.mrTextbox
    Public WithEvents txtRappLegale1 As mrTextbox.mrTextbox
    Public WithEvents txtCodAttivita As mrTextbox.mrTextbox
    Public WithEvents _Label8_33 As System.Windows.Forms.Label
    Public WithEvents LabelHELP As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents _Label8_16 As System.Windows.Forms.Label
    Public WithEvents _Label8_15 As System.Windows.Forms.Label
    Public WithEvents _Label8_60 As System.Windows.Forms.Label
    Public WithEvents _Label8_62 As System.Windows.Forms.Label
    Public WithEvents _Label8_63 As System.Windows.Forms.Label
    Public WithEvents _Label8_4 As System.Windows.Forms.Label
    Public WithEvents _Label8_5 As System.Windows.Forms.Label
    Public WithEvents _Label8_73 As System.Windows.Forms.Label
    Public WithEvents _Label8_24 As System.Windows.Forms.Label
    Public WithEvents _Label8_31 As System.Windows.Forms.Label
    Public WithEvents _Label8_99 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents txtCompensoRevisore As mrTextbox.mrTextbox
    Public WithEvents txtCompensoAltriServ As mrTextbox.mrTextbox
End Class
End Namespace
