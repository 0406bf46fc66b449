Namespace VatRegisters
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkTuttiRegistri As System.Windows.Forms.CheckBox
    Public WithEvents chkEsclude As System.Windows.Forms.CheckBox
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
    Public WithEvents _OptRegNum_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_0 As System.Windows.Forms.RadioButton
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtCodArticolo As mrTextbox.mrTextbox
    Public WithEvents txtCodCliente As mrTextbox.mrTextbox
    Public WithEvents lblDeskCliente As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameOption As System.Windows.Forms.GroupBox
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
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents OptRegNum As FormControls.ControlCollections.RadioButtonCollection
End Class
End Namespace
