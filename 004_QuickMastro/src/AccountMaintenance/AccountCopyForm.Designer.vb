Namespace AccountMaintenance
Partial Class AccountCopyForm
    Inherits System.Windows.Forms.Form

    Public WithEvents cmbMastroDuplicaConti As ComboBox
    Public WithEvents Label9 As Label
    Public WithEvents Frame2 As GroupBox
    Public WithEvents cmdAggiungeConti As Button
    Public WithEvents txtMastroAdd As mrTextbox.mrTextbox
    Public WithEvents txtNumConti As mrTextbox.mrTextbox
    Public WithEvents Label8 As Label
    Public WithEvents Label7 As Label
    Public WithEvents Frame1 As GroupBox
    Public WithEvents ProgressBar As ProgressBar
    Public WithEvents labeltop As Label
    Public WithEvents labelfondo As Label
    Public WithEvents FrameStatusBar As GroupBox
    Public WithEvents cmdApplicaSelezione As Button
    Public WithEvents checkSelectAll As CheckBox
    Public WithEvents txtMastroStart As mrTextbox.mrTextbox
    Public WithEvents txtMastroEnd As mrTextbox.mrTextbox
    Public WithEvents Label4 As Label
    Public WithEvents Label3 As Label
    Public WithEvents frameOpzioniSelezione As GroupBox
    Public WithEvents btnAvere_CEE_ORD As Button
    Public WithEvents btnDare_CEE_ORD As Button
    Public WithEvents cmdApplicaCee As Button
    Public WithEvents txtCEE_DARE_COD As TextBox
    Public WithEvents txtCEE_AVERE_COD As TextBox
    Public WithEvents cmdCancel As Button
    Public WithEvents txtCEE_DARE As mrTextbox.mrTextbox
    Public WithEvents txtCEE_AVERE As mrTextbox.mrTextbox
    Public WithEvents Label5 As Label
    Public WithEvents FrameEditing As GroupBox
    Public WithEvents comboMastro As ComboBox
    Public WithEvents cmdFiltro As Button
    Public WithEvents Label2 As Label
    Public WithEvents FrameFiltro As GroupBox
    Public WithEvents cmdExit As Button
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents Label1 As Label
End Class
End Namespace
