Namespace VatRegisters2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents chkDDT As System.Windows.Forms.CheckBox
    Public WithEvents _OptRegNum_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_3 As System.Windows.Forms.RadioButton
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtCodArticolo As mrTextbox.mrTextbox
    Public WithEvents txtDeskArticolo As mrTextbox.mrTextbox
    Public WithEvents txtRicerca As mrTextbox.mrTextbox
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameOption As System.Windows.Forms.GroupBox
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents ssTabRegIVA As System.Windows.Forms.TabControl
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents OptRegNum As FormControls.ControlCollections.RadioButtonCollection
#End Region 
End Class
End Namespace
