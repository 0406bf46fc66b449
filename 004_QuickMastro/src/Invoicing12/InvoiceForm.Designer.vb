Namespace Invoicing12
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents FrameGC As System.Windows.Forms.GroupBox
    Public WithEvents txtDeskCliente As mrTextbox.mrTextbox
    Public WithEvents txtCodCliente As mrTextbox.mrTextbox
    Public WithEvents txtDeskFV As mrTextbox.mrTextbox
    Public WithEvents txtTotFV As mrTextbox.mrTextbox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents FrameFV As System.Windows.Forms.GroupBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents mskTotFattura As mrTextbox.mrTextbox
    Public WithEvents mskDeskOp As mrTextbox.mrTextbox
    Public WithEvents mskNumFT As mrTextbox.mrTextbox
    Public WithEvents lblTotale As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblNFat As System.Windows.Forms.Label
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
    Public WithEvents LabelVatRegister As System.Windows.Forms.Label
    Public WithEvents lblReg As System.Windows.Forms.Label
    Public WithEvents LabelVatProtocol As System.Windows.Forms.Label
    Public WithEvents lblProt As System.Windows.Forms.Label
    Public WithEvents FrameProtIVA As System.Windows.Forms.GroupBox
    Public WithEvents mskDataDoc As mrTextbox.mrTextbox
    Public WithEvents mskDataReg As mrTextbox.mrTextbox
    Public WithEvents txtDataIVA As mrTextbox.mrTextbox
    Public WithEvents lblIVA As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents FrameData As System.Windows.Forms.GroupBox
End Class
End Namespace
