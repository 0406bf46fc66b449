Namespace OrderImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents FrameImporta As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents flexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexTmp2 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtLastOrder As mrTextbox.mrTextbox
    Public WithEvents LabelDestination As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblMastroPredefinito As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents frameHead As System.Windows.Forms.GroupBox
    Public WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
End Class
End Namespace
