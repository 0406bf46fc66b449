Namespace Invoicing12
Partial Friend Class InvoiceForm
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
    Public WithEvents frameAvantiDietro As System.Windows.Forms.GroupBox
    Public WithEvents btnPrecNum As System.Windows.Forms.Button
    Public WithEvents btnNextNum As System.Windows.Forms.Button
    Public WithEvents FrameFA2 As System.Windows.Forms.GroupBox
    Public WithEvents FlexFA2 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtDeskFA2 As mrTextbox.mrTextbox
    Public WithEvents txtCodFA2 As mrTextbox.mrTextbox
    Public WithEvents txtDescrizioneFAI2 As mrTextbox.mrTextbox
    Public WithEvents txtTotFA2 As mrTextbox.mrTextbox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
End Class
End Namespace
