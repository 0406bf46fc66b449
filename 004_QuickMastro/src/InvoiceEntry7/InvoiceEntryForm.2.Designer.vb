Namespace InvoiceEntry7
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents ProgressLabel22 As System.Windows.Forms.Label
    Public WithEvents ProgressLabel12 As System.Windows.Forms.Label
    Public WithEvents ProgressLabel0 As System.Windows.Forms.Label
    Public WithEvents txtTypeDoc As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox

End Class
End Namespace
