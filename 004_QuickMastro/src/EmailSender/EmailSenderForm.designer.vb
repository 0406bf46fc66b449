Namespace EmailSender
Partial Friend Class EmailSenderForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents FrameHelpLeft As System.Windows.Forms.GroupBox
    Public WithEvents cmdSend As System.Windows.Forms.Button
    Public WithEvents cmdReset As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents helpFatturazione As System.Windows.Forms.Label
    Public WithEvents frameHelp As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBarMain_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarMain_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarMain_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarMain_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarMain_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarMain_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarMain_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBarMain As System.Windows.Forms.StatusStrip
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
