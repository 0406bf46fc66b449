Namespace VatRegisterReports2
Partial Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label6 As Label
    Public WithEvents Label5 As Label
    Public WithEvents lblConto As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Label1 As Label
    Public WithEvents FrameOption As GroupBox
    Public WithEvents gridFatturato As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage0 As TabPage
    Public WithEvents gridTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage1 As TabPage
    Public WithEvents ssTabRegIVA As TabControl
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents ProgressBar As ProgressBar
    Public WithEvents labelfondo As Label
    Public WithEvents labeltop As Label
    Public WithEvents FrameProgress As Panel
    Public WithEvents OptRegNum As FormControls.ControlCollections.RadioButtonCollection

End Class
End Namespace
