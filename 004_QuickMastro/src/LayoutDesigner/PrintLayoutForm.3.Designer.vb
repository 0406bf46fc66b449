Namespace LayoutDesigner
Partial Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public WithEvents flexLayout As UC_FLEXGRID.UC_DataGridView
	Public WithEvents lblNote55 As System.Windows.Forms.Label
	Public WithEvents lblNote47 As System.Windows.Forms.Label
	Public WithEvents FrameTab3 As System.Windows.Forms.Panel
	Public WithEvents _SSTab1_Personalizza As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents Label3 As FormControls.ControlCollections.LabelCollection
	Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
#End Region 
End Class
End Namespace
