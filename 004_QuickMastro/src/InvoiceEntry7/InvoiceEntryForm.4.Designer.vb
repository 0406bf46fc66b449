Namespace InvoiceEntry7
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents FlexFA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexGC As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexFV As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents chkRatei As System.Windows.Forms.CheckBox
    Public WithEvents lblPartitaIVA As System.Windows.Forms.Label
    Public WithEvents frameRatei As System.Windows.Forms.GroupBox
    Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
    Public WithEvents lblHelpRateo As System.Windows.Forms.Label
    Friend WithEvents GB_Salva As System.Windows.Forms.GroupBox
    Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
    Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
    Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
    Friend WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel14 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents btnTotaleDinamico As System.Windows.Forms.Button
    Public WithEvents frameAvantiDietro As GroupBox
    Public WithEvents btnPrecNum As Button
    Public WithEvents btnNextNum As Button
    Public WithEvents cmdMastrino As Button
    Public WithEvents txtCodIVAACQ As mrTextbox.mrTextbox
    Public WithEvents Label5 As Label
    Public WithEvents txtDeskIVAACQ As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAVEN As mrTextbox.mrTextbox
    Public WithEvents Label7 As Label
    Public WithEvents txtDeskIVAVEN As mrTextbox.mrTextbox
    Public WithEvents lblNumInv As System.Windows.Forms.Label
End Class
End Namespace
