Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not Components Is Nothing Then
                Components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents MultiFrame As System.Windows.Forms.GroupBox
    Public WithEvents MatricolaButton As System.Windows.Forms.Button
    Public WithEvents ClearButton As System.Windows.Forms.Button
    Public WithEvents AddArticleButton As System.Windows.Forms.Button
    Public WithEvents ReorderButton As System.Windows.Forms.Button
    Public WithEvents InvoiceGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents MainTabPage As System.Windows.Forms.TabPage
    Public WithEvents Note1Box As mrTextbox.mrTextbox
    Public WithEvents Note2Box As mrTextbox.mrTextbox
    Public WithEvents Note3Box As mrTextbox.mrTextbox
    Public WithEvents NoteTitleLabel As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents AmountLabel As System.Windows.Forms.Label
    Public WithEvents QuantityLabel As System.Windows.Forms.Label
    Public WithEvents NotesPanel As System.Windows.Forms.Panel
    Public WithEvents SecondTabPage As System.Windows.Forms.TabPage
    Public WithEvents SplitPaymentCheck As System.Windows.Forms.CheckBox
    Public WithEvents IvaDeferredCheck As System.Windows.Forms.CheckBox
    Public WithEvents ContribRivalsaCheck As System.Windows.Forms.CheckBox
    Public WithEvents RivalsaWithholdingCheck As System.Windows.Forms.CheckBox
    Public WithEvents RivalsaIvaCheck As System.Windows.Forms.CheckBox
    Public WithEvents RivalsaRateBox As mrTextbox.mrTextbox
    Public WithEvents IvaRateBox As mrTextbox.mrTextbox
    Public WithEvents RivalsaRefRateBox As mrTextbox.mrTextbox
    Public WithEvents WithholdingRateBox As mrTextbox.mrTextbox
    Public WithEvents WithholdingRefRateBox As mrTextbox.mrTextbox
    Public WithEvents RivalsaExemptBox As mrTextbox.mrTextbox
    Public WithEvents Label910 As System.Windows.Forms.Label
    Public WithEvents Label172 As System.Windows.Forms.Label
    Public WithEvents Label382 As System.Windows.Forms.Label
    Public WithEvents Label372 As System.Windows.Forms.Label
    Public WithEvents Label262 As System.Windows.Forms.Label
    Public WithEvents Label252 As System.Windows.Forms.Label
    Public WithEvents Label212 As System.Windows.Forms.Label
    Public WithEvents Label202 As System.Windows.Forms.Label
    Public WithEvents Label162 As System.Windows.Forms.Label
    Public WithEvents Label910Zero As System.Windows.Forms.Label
    Public WithEvents Label80 As System.Windows.Forms.Label
    Public WithEvents ParametersPanel As System.Windows.Forms.Panel
    Public WithEvents ThirdTabPage As System.Windows.Forms.TabPage

    Public WithEvents FrameAnnota As System.Windows.Forms.Panel
    Public WithEvents FrameMulti As System.Windows.Forms.GroupBox
    Public WithEvents FrameParametri As System.Windows.Forms.Panel
    Public WithEvents chkIVAEsigDiff As System.Windows.Forms.CheckBox
    Public WithEvents chkRivContrib As System.Windows.Forms.CheckBox
    Public WithEvents chkRivIVA As System.Windows.Forms.CheckBox
    Public WithEvents chkRivRit As System.Windows.Forms.CheckBox
    Public WithEvents chkSplitPayment As System.Windows.Forms.CheckBox
    Public WithEvents txtAliqIVA As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifRitenuta As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtAliqRitAcc As mrTextbox.mrTextbox
    Public WithEvents txtAliqRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtEsenzRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtNOTE2 As mrTextbox.mrTextbox
    Public WithEvents txtNOTE3 As mrTextbox.mrTextbox
    Public WithEvents cmdMatricola As System.Windows.Forms.Button
    Public WithEvents cmdAzzera As System.Windows.Forms.Button
    Public WithEvents cmdAddArticolo As System.Windows.Forms.Button
    Public WithEvents cmdRiordina As System.Windows.Forms.Button
    Public WithEvents cmdCopyFT As System.Windows.Forms.Button
    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
