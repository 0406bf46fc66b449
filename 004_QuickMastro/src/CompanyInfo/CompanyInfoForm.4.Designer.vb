Namespace CompanyInfo
Partial Friend Class CompanyInfoForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form"
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
#End Region
End Class
End Namespace
