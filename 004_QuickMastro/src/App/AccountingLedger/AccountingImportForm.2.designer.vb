Namespace App.AccountingLedger
Partial Friend Class AccountingImportForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents chkCausale As System.Windows.Forms.CheckBox
	Public WithEvents cmdCheckPdC As System.Windows.Forms.Button
	Public WithEvents CheckScrittureApertura As System.Windows.Forms.CheckBox
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents lblHelp4 As System.Windows.Forms.Label
	Public WithEvents lblHelp3 As System.Windows.Forms.Label
	Public WithEvents lblHelp2 As System.Windows.Forms.Label
	Public WithEvents lblHelp1 As System.Windows.Forms.Label
	Public WithEvents FrameHelp As System.Windows.Forms.GroupBox
	Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
	Public WithEvents labeltop As System.Windows.Forms.Label
	Public WithEvents labelfondo As System.Windows.Forms.Label
	Public WithEvents frameBarradistato As System.Windows.Forms.GroupBox
	Public WithEvents CheckIncassi As System.Windows.Forms.CheckBox
	Public WithEvents _CheckVen_3 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckVen_2 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckVen_1 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckAcq_3 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckAcq_2 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckAcq_1 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckVen_0 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckAcq_0 As System.Windows.Forms.CheckBox
	Public WithEvents FrameRegistri As System.Windows.Forms.GroupBox
	Public WithEvents chkFatturazione As System.Windows.Forms.CheckBox
	Public WithEvents chkRegIVA As System.Windows.Forms.CheckBox
	Public WithEvents chkMovimenti As System.Windows.Forms.CheckBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdImport As System.Windows.Forms.Button
	Public WithEvents txtDataEnd As mrTextbox.mrTextbox
	Public WithEvents txtDataIni As mrTextbox.mrTextbox
	Public WithEvents txtAziendaDestina As mrTextbox.mrTextbox
	Public WithEvents txtCausale As mrTextbox.mrTextbox
	Public WithEvents lblHelpCausali As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents frmBilancio As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents chkApertura As System.Windows.Forms.CheckBox
    Public WithEvents chkChiusura As System.Windows.Forms.CheckBox
    Public WithEvents lblDescrizione As System.Windows.Forms.Label
    Public WithEvents lblOpzioneIVA As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
#End Region
End Class
End Namespace
