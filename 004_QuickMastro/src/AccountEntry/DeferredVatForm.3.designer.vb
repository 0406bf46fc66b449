Namespace AccountEntry
Partial Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkRisconti As System.Windows.Forms.CheckBox
    Friend WithEvents frameRatei As System.Windows.Forms.GroupBox
    Friend WithEvents lblHelpRateo As System.Windows.Forms.Label
    Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents frameIVADIFF As System.Windows.Forms.GroupBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents lblTotImposta As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents lblTotFattura As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents lblTotImpostaInc As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lblTotIncassato As System.Windows.Forms.Label
    Public WithEvents frameTop As System.Windows.Forms.GroupBox
    Public WithEvents lblSaldoContoTesto As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblProgDiff As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblProgAvere As System.Windows.Forms.Label
    Public WithEvents lblProgDare As System.Windows.Forms.Label
    Friend WithEvents FrameHelp As System.Windows.Forms.GroupBox
    Friend WithEvents lblHELP As System.Windows.Forms.Label
    Public WithEvents lblSaldoConto As System.Windows.Forms.Label
    Public WithEvents lblSaldoContoDare As System.Windows.Forms.Label
    Public WithEvents cmdIvaEsigDiff As System.Windows.Forms.Button
    Public WithEvents txtTotIncPg As mrTextbox.mrTextbox
    Public WithEvents lblTotIncPg As System.Windows.Forms.Label
    Public WithEvents chkScadenzario As System.Windows.Forms.CheckBox
    Public WithEvents chkCompensoTerzi As System.Windows.Forms.CheckBox
    Public WithEvents cmdBancarie As System.Windows.Forms.Button
    Public WithEvents cmdNewCliente As System.Windows.Forms.Button
    Public WithEvents HelpButton2 As System.Windows.Forms.Button
    Public WithEvents cmdAddRecord As System.Windows.Forms.Button
    Public WithEvents LabelIVADIFFERITA2 As System.Windows.Forms.Label
    Public WithEvents LabelIVADIFFERITA As System.Windows.Forms.Label
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
End Namespace
