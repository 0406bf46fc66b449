Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents frameBtn As System.Windows.Forms.GroupBox
    Public WithEvents optFattura As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
    Public WithEvents InvoiceNumberBox As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents FrameNumData As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents cmdArrotonda As System.Windows.Forms.Button
    Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents txtIVA As mrTextbox.mrTextbox
    Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
    Public WithEvents txtImponibile As mrTextbox.mrTextbox
    Public WithEvents txtTotSconto As mrTextbox.mrTextbox
    Public WithEvents TotalQuantityBox As mrTextbox.mrTextbox
    Public WithEvents QuantityLabel As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents lblTotale As System.Windows.Forms.Label
    Public WithEvents lblIVA As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
    Public WithEvents FlexTemp As UC_FLEXGRID.UC_DataGridView

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
