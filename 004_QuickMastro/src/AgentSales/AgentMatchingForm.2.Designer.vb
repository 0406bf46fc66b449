Namespace AgentSales
Partial Class AgentMatchingForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkProvSuNonImpon As System.Windows.Forms.CheckBox
    Public WithEvents chkIncassiManuale As System.Windows.Forms.CheckBox
    Public WithEvents ComboMese As System.Windows.Forms.ComboBox
    Public WithEvents comboAgenteVendite As System.Windows.Forms.ComboBox
    Public WithEvents cmdFiltroVendite As System.Windows.Forms.Button
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents FrameFiltroVendite As System.Windows.Forms.GroupBox
    Public WithEvents FlexVendite As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBarVendite As System.Windows.Forms.ProgressBar
    Public WithEvents txtData2 As mrTextbox.mrTextbox
    Public WithEvents txtData1 As mrTextbox.mrTextbox
    Public WithEvents LabelHelp As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents labelTopVendite As System.Windows.Forms.Label
    Public WithEvents labelFondoVendite As System.Windows.Forms.Label
    Public WithEvents FrameVendite As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents cmdIncassiManuali As System.Windows.Forms.Button
    Public WithEvents cmdElabProspIncassato As System.Windows.Forms.Button
    Public WithEvents cmdXLS_Report As System.Windows.Forms.Button
    Public WithEvents cmdStampaReport As System.Windows.Forms.Button
    Public WithEvents cmdElaboraReport As System.Windows.Forms.Button
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents FrameFiltroReport As System.Windows.Forms.GroupBox
    Public WithEvents FlexReport As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBarReport As System.Windows.Forms.ProgressBar
    Public WithEvents labeltopReport As System.Windows.Forms.Label
    Public WithEvents labelfondoReport As System.Windows.Forms.Label
    Public WithEvents FrameReport As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents _StatusBar2_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar2_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar2 As System.Windows.Forms.StatusStrip
End Class
End Namespace
