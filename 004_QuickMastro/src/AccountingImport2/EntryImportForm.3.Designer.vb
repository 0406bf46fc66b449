Namespace AccountingImport2
Partial Friend Class EntryImportForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents captionLabel As System.Windows.Forms.Label
    Public WithEvents deleteFrame As System.Windows.Forms.GroupBox
    Public WithEvents utilityFrame As System.Windows.Forms.GroupBox
	Public WithEvents tab1Page2 As System.Windows.Forms.TabPage
	Public WithEvents mainTabControl As System.Windows.Forms.TabControl
#End Region 
End Class
End Namespace
