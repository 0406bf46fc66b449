Namespace AccountImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _statusPanel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusBar As System.Windows.Forms.StatusStrip
    Public WithEvents _footerLabel As System.Windows.Forms.Label
End Class
End Namespace
