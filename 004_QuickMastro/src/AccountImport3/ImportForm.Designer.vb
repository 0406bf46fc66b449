Namespace AccountImport3
Friend Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents Label3 As System.Windows.Forms.Label
End Class
End Namespace
