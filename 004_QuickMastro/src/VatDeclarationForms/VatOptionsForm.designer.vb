Namespace VatDeclarationForms
Partial Friend Class VatOptionsForm
	Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
	Public WithEvents chkPlafondMobile As System.Windows.Forms.CheckBox
	Public WithEvents chkPlafondFisso As System.Windows.Forms.CheckBox
	Public WithEvents chkSemplificata As System.Windows.Forms.CheckBox
	Public WithEvents CheckAnagraficaComune As System.Windows.Forms.CheckBox
	Public WithEvents chkVentilazione As System.Windows.Forms.CheckBox
	Public WithEvents chkIVAEsigDiff As System.Windows.Forms.CheckBox
	Public WithEvents chkRegAgenzieViaggio As System.Windows.Forms.CheckBox
	Public WithEvents chkRegAgricoltori_1 As System.Windows.Forms.CheckBox
	Public WithEvents FrameOpzioni As System.Windows.Forms.GroupBox
	Public WithEvents chkAnnoSolare As System.Windows.Forms.CheckBox
	Public WithEvents txtInizioAnno As mrTextbox.mrTextbox
    Public WithEvents txtFineAnno As mrTextbox.mrTextbox
    Public WithEvents _Label8_65 As System.Windows.Forms.Label
	Public WithEvents _Label8_64 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents comboPianoConti As System.Windows.Forms.ComboBox
    Public WithEvents comboPeriodoIVA As System.Windows.Forms.ComboBox
	Public WithEvents comboRegIVA As System.Windows.Forms.ComboBox
	Public WithEvents txtSiglaAZD As mrTextbox.mrTextbox
	Public WithEvents txtDescriAZD As mrTextbox.mrTextbox
	Public WithEvents txtAnno As mrTextbox.mrTextbox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents txtAnnoSelezione As mrTextbox.mrTextbox
	Public WithEvents lblAnnoSelezione As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
#End Region
End Class
End Namespace
