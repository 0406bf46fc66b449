Namespace App.AccountingLedger
Partial Class AccountingImportForm
    Inherits System.Windows.Forms.Form


    Public WithEvents Label7 As Label
    Public WithEvents Label8 As Label
    Public WithEvents Label9 As Label
    Public WithEvents lblPeriodoIVA As Label
    Public WithEvents lblNumOp As Label
    Public WithEvents lblUtilePerdita As Label
    Public WithEvents lblFatVendita As Label
    Public WithEvents Label10 As Label
    Public WithEvents lblDataEsercizio As Label
    Public WithEvents Frame2 As GroupBox
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexSelezioni As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame1 As GroupBox
    Public WithEvents lblDisco As Label
    Public WithEvents Label4 As Label
    Public WithEvents _SSTab1_TabPage1 As TabPage
    Public WithEvents SSTab1 As TabControl
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents CheckAcq As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents CheckFtVen As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents CheckVen As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
End Class
End Namespace
