Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdDuplicaArticolo As System.Windows.Forms.Button
    Public WithEvents cmdAllineamento As Button
    Public WithEvents cmdXLS As Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdSel As Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdModify As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents frmBottoni As System.Windows.Forms.GroupBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents frmGrigliaArticoli As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar As System.Windows.Forms.StatusStrip
End Class
End Namespace
