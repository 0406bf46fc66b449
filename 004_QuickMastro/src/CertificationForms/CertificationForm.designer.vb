Namespace CertificationForms
Partial Class CertificationForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents cmdElaborazSelettiva As System.Windows.Forms.Button
    Public WithEvents cmdAccorpa As System.Windows.Forms.Button
    Public WithEvents cmdSitoWebCodici As System.Windows.Forms.Button
    Public WithEvents chkFrontespizio As System.Windows.Forms.CheckBox
    Public WithEvents chkMostraTutto As System.Windows.Forms.CheckBox
    Public WithEvents cmdStampaCU As System.Windows.Forms.Button
    Public WithEvents cmdFileEntratel As System.Windows.Forms.Button
    Public WithEvents FrameCU As System.Windows.Forms.GroupBox
    Public WithEvents FlexCertificazioni As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FrameCerti As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents chkConfermaAnomalie As System.Windows.Forms.CheckBox
    Public WithEvents chkSoggCheTrasmPerSost As System.Windows.Forms.CheckBox
    Public WithEvents txtCognomeSoggCom As mrTextbox.mrTextbox
    Public WithEvents txtNomeSoggCom As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscaleSoggCom As mrTextbox.mrTextbox
    Public WithEvents txtCodCaricaSoggCom As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscSocDichiarante As mrTextbox.mrTextbox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents chkFirmaIntermediario As System.Windows.Forms.CheckBox
    Public WithEvents OptPredSostituto As System.Windows.Forms.RadioButton
    Public WithEvents OptPredInvia As System.Windows.Forms.RadioButton
    Public WithEvents txtCodFiscaleIntermediario As mrTextbox.mrTextbox
    Public WithEvents txtDataImpegno As mrTextbox.mrTextbox
    Public WithEvents txtFirmaIntermediario As mrTextbox.mrTextbox
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents Label88 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents txtNomeSostituto As mrTextbox.mrTextbox
    Public WithEvents txtDenominazioneSostituto As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscaleSosti As mrTextbox.mrTextbox
    Public WithEvents txtEmailSostituto As mrTextbox.mrTextbox
    Public WithEvents txtTelefonoSostituto As mrTextbox.mrTextbox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents FrameAnagrafica As System.Windows.Forms.GroupBox
    Public WithEvents OptTipologiaAnnulla As System.Windows.Forms.RadioButton
End Class
End Namespace
