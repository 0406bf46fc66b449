Imports UC_FLEXGRID

Namespace AccountingUi
Partial Friend Class AccountingMainForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents Frame3 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Frame4 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents flexRegioni As UC_DataGridView
    Public WithEvents FrameRegioni As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents flexComIVA As UC_DataGridView
    Public WithEvents Frame5 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
#End Region
End Class
End Namespace
