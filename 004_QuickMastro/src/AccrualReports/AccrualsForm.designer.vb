Namespace AccrualReports
Partial Friend Class AccrualsForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents mskConto As mrTextbox.mrTextbox
	Public WithEvents lblDeskConto As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents frameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents lblLetteAvere As System.Windows.Forms.Label
	Public WithEvents lblTotCompetenzeDare As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents lblCompAnnoAvere As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents lblResiduoAvere As System.Windows.Forms.Label
	Public WithEvents lblCompPrecAvere As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents lblTotCompetenzeAvere As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents lblResiduoDare As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblLetteDare As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblCompPrecDare As System.Windows.Forms.Label
	Public WithEvents lblValIniDare As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblCompAnnoDare As System.Windows.Forms.Label
	Public WithEvents lblValIniAvere As System.Windows.Forms.Label
	Public WithEvents FrameBottom As System.Windows.Forms.GroupBox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents lblHelp As System.Windows.Forms.Label
#End Region
End Class
End Namespace
