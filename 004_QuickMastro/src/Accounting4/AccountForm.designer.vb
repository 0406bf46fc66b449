Namespace Accounting4
Partial Class AccountForm
    Inherits System.Windows.Forms.Form

    Public WithEvents mskProgress As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents mskDataDoc As mrTextbox.mrTextbox
    Public WithEvents mskDataReg As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameData As System.Windows.Forms.GroupBox
    Public WithEvents cmdElencoConti As System.Windows.Forms.Button
    Public WithEvents lblTipoDoc As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents cmdListaFatture As System.Windows.Forms.Button
    Public WithEvents cmdNonSaldate As System.Windows.Forms.Button
    Public WithEvents frameListaFT As System.Windows.Forms.GroupBox
    Public WithEvents chkSuReddito As System.Windows.Forms.CheckBox
    Public WithEvents mskDeskOp As mrTextbox.mrTextbox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents FrameDescrizione As System.Windows.Forms.GroupBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblProgDiff As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblProgAvere As System.Windows.Forms.Label
    Public WithEvents lblProgDare As System.Windows.Forms.Label
    Public WithEvents frameTop As System.Windows.Forms.GroupBox
End Class
End Namespace
