Namespace Invoicing8
Partial Friend Class InvoiceSettingsForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _tabPageThird As System.Windows.Forms.TabPage
    Public WithEvents _mainTabControl As System.Windows.Forms.TabControl
    Public WithEvents _statusPanel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusPanel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _statusBar As System.Windows.Forms.StatusStrip
End Class
End Namespace
