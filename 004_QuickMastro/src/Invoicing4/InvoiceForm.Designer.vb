Namespace Invoicing4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents FrameMulti As System.Windows.Forms.GroupBox
    Public WithEvents cmdMatricola As System.Windows.Forms.Button
    Public WithEvents cmdAzzera As System.Windows.Forms.Button
    Public WithEvents cmdAddArticolo As System.Windows.Forms.Button
    Public WithEvents cmdRiordina As System.Windows.Forms.Button
    Public WithEvents cmdCopyFT As System.Windows.Forms.Button
    Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents chkCalcoloPeso As System.Windows.Forms.CheckBox
    Public WithEvents cmdRicalcolaPesi As System.Windows.Forms.Button
    Public WithEvents cmbAspettoBeni As System.Windows.Forms.ComboBox
    Public WithEvents cmbCausaliTrasporto As System.Windows.Forms.ComboBox
    Public WithEvents txtNOTE1 As mrTextbox.mrTextbox
    Public WithEvents txtNOTE2 As mrTextbox.mrTextbox
    Public WithEvents txtNOTE3 As mrTextbox.mrTextbox
    Public WithEvents txtFirmaDestinatario As mrTextbox.mrTextbox
    Public WithEvents txtModalitaTrasporto As mrTextbox.mrTextbox
    Public WithEvents txtPesoNetto As mrTextbox.mrTextbox
    Public WithEvents txtPesoLordo As mrTextbox.mrTextbox
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents FrameAnnota As System.Windows.Forms.Panel
    Public WithEvents _SSTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents chkSplitPayment As System.Windows.Forms.CheckBox
    Public WithEvents chkIVAEsigDiff As System.Windows.Forms.CheckBox
    Public WithEvents chkRivContrib As System.Windows.Forms.CheckBox
    Public WithEvents chkRivRit As System.Windows.Forms.CheckBox
    Public WithEvents chkRivIVA As System.Windows.Forms.CheckBox
    Public WithEvents txtAliqRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtAliqIVA As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtAliqRitAcc As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifRitenuta As mrTextbox.mrTextbox

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
