Namespace FixedAssetAnnotations
Partial Class AnnotationForm
    Inherits System.Windows.Forms.Form

    Public WithEvents IvaGroup As System.Windows.Forms.GroupBox
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frmPulsanti As System.Windows.Forms.Panel
    Public WithEvents FlexAnnote As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtDataReg As mrTextbox.mrTextbox
    Public WithEvents lblData As System.Windows.Forms.Label
    Public WithEvents frmDetails As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar2_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar2 As System.Windows.Forms.StatusStrip
End Class
End Namespace
