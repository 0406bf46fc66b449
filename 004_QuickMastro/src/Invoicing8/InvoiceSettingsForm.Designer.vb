Namespace Invoicing8
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class InvoiceSettingsForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Public HintProvider As System.Windows.Forms.ToolTip
    Friend WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
    Friend WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents GB_NEXTCOLROW As System.Windows.Forms.GroupBox
    Private _pageSizeCode As Short
    Private _quantityCode As Short
    Private _exportText As Object
    Private _sourceText As String
    Private _printerIndex As Short

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
