Namespace LayoutEditor
Partial Class DocumentTemplateForm
#Region "Codice generato da Progettazione Windows Form "
    Inherits System.Windows.Forms.Form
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
