Namespace TaxReports
Partial Class TaxReportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label5 As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label2 As Label
    Public WithEvents LabelIRES As Label
    Public WithEvents Label9 As Label
    Public WithEvents frameFiscale As Panel
    Public WithEvents _SSTabCEE_TabPage2 As TabPage
    Public WithEvents SSTabCEE As TabControl
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
End Class
End Namespace
