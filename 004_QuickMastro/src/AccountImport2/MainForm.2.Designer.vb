Namespace AccountImport2
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents InfoLabel13 As System.Windows.Forms.Label
    Public WithEvents InfoLabel12 As System.Windows.Forms.Label
    Public WithEvents InfoLabel11 As System.Windows.Forms.Label
    Public WithEvents InfoLabel10 As System.Windows.Forms.Label
    Public WithEvents InfoLabel9 As System.Windows.Forms.Label
    Public WithEvents InfoLabel8 As System.Windows.Forms.Label
    Public WithEvents InfoLabel7 As System.Windows.Forms.Label
    Public WithEvents InfoLabel6 As System.Windows.Forms.Label
    Public WithEvents InfoLabel5 As System.Windows.Forms.Label
    Public WithEvents InfoLabel4 As System.Windows.Forms.Label
    Public WithEvents InfoLabel3 As System.Windows.Forms.Label
    Public WithEvents InfoLabel2 As System.Windows.Forms.Label
    Public WithEvents InfoLabel1 As System.Windows.Forms.Label
    Public WithEvents InfoLabel0 As System.Windows.Forms.Label
    Public WithEvents frameTop As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmbField As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents PrimaryLabel As FormControls.ControlCollections.LabelCollection
    Public WithEvents lblSepara As FormControls.ControlCollections.LabelCollection
End Class
End Namespace
