Namespace Invoicing6
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents FrameFA_SPEDIZ As System.Windows.Forms.GroupBox
    Public WithEvents txtDeskDogana As mrTextbox.mrTextbox
    Public WithEvents txtCodDogana As mrTextbox.mrTextbox
    Public WithEvents txtDeskFT_Dogana As mrTextbox.mrTextbox
    Public WithEvents txtTotDogana As mrTextbox.mrTextbox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents FrameFA_DOGANA As System.Windows.Forms.GroupBox
    Public Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents txtDeskConto As mrTextbox.mrTextbox
    Public WithEvents txtCodConto As mrTextbox.mrTextbox
    Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents mskDeskOp As mrTextbox.mrTextbox
    Public WithEvents mskNumFT As mrTextbox.mrTextbox
    Public WithEvents lblTotale As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents InvoiceNumberLabel As System.Windows.Forms.Label
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents FrameFA As System.Windows.Forms.GroupBox
    Public WithEvents txtAnnoFatRif As mrTextbox.mrTextbox
    Public WithEvents lable13 As System.Windows.Forms.Label
    Public WithEvents frameElenchi As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblPeriodoIVA As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents lblTipoDoc As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents VatRegisterLabel1 As System.Windows.Forms.Label
    Public WithEvents VatProtocolLabel1 As System.Windows.Forms.Label
    Public WithEvents VatRegisterLabel0 As System.Windows.Forms.Label
    Public WithEvents lblReg As System.Windows.Forms.Label
    Public WithEvents VatProtocolLabel0 As System.Windows.Forms.Label
    Public WithEvents lblProt As System.Windows.Forms.Label
    Public WithEvents FrameProtIVA As System.Windows.Forms.GroupBox
    Public WithEvents mskDataDoc As mrTextbox.mrTextbox
    Public WithEvents mskDataReg As mrTextbox.mrTextbox
    Public WithEvents txtDataIVA As mrTextbox.mrTextbox
    Public WithEvents VatLabel As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents FrameData As System.Windows.Forms.GroupBox

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
