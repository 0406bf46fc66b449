Namespace AccountingTools
Partial Friend Class BankDetailsForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _txtRappLegale_1 As mrTextbox.mrTextbox
	Public WithEvents txtCapitaleSociale As mrTextbox.mrTextbox
	Public WithEvents _Label8_100 As System.Windows.Forms.Label
	Public WithEvents _Label8_99 As System.Windows.Forms.Label
	Public WithEvents _Label8_31 As System.Windows.Forms.Label
	Public WithEvents _Label8_24 As System.Windows.Forms.Label
	Public WithEvents FrameBilancio As System.Windows.Forms.GroupBox
	Public WithEvents tabBilancio As System.Windows.Forms.TabPage
	Public WithEvents txtPswAzienda1 As mrTextbox.mrTextbox
	Public WithEvents txtPswAzienda2 As mrTextbox.mrTextbox
	Public WithEvents _Label8_128 As System.Windows.Forms.Label
	Public WithEvents _Label8_127 As System.Windows.Forms.Label
	Public WithEvents FramePswAzienda As System.Windows.Forms.GroupBox
	Public WithEvents _cmdOK_4 As System.Windows.Forms.Button
	Public WithEvents txtPswArchivi As mrTextbox.mrTextbox
	Public WithEvents txtCodUtente As mrTextbox.mrTextbox
	Public WithEvents txtCodLicenza As mrTextbox.mrTextbox
	Public WithEvents _Label8_40 As System.Windows.Forms.Label
	Public WithEvents _Label8_39 As System.Windows.Forms.Label
	Public WithEvents _Label8_2 As System.Windows.Forms.Label
	Public WithEvents Frame11 As System.Windows.Forms.GroupBox
	Public WithEvents cmdSel As System.Windows.Forms.Button
	Public WithEvents txtPsw1 As mrTextbox.mrTextbox
	Public WithEvents txtPsw2 As mrTextbox.mrTextbox
	Public WithEvents txtLivelloUser As mrTextbox.mrTextbox
	Public WithEvents txtUser1 As mrTextbox.mrTextbox
	Public WithEvents txtPasswordNow As mrTextbox.mrTextbox
	Public WithEvents _Label8_38 As System.Windows.Forms.Label
	Public WithEvents _Label8_37 As System.Windows.Forms.Label
	Public WithEvents _Label8_66 As System.Windows.Forms.Label
	Public WithEvents _Label8_75 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents _Label8_76 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents framePsw As System.Windows.Forms.GroupBox
	Public WithEvents txtLivelloAzienda As mrTextbox.mrTextbox
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents lblAccessoAzienda As System.Windows.Forms.Label
	Public WithEvents FrameAzienda As System.Windows.Forms.GroupBox
	Public WithEvents _cmdSalvaAccessi_5 As System.Windows.Forms.Button
	Public WithEvents flexUSERS As UC_FLEXGRID.UC_DataGridView
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents Label26 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Label24 As System.Windows.Forms.Label
	Public WithEvents Label23 As System.Windows.Forms.Label
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents Label21 As System.Windows.Forms.Label
	Public WithEvents FrameACCESSI As System.Windows.Forms.GroupBox
#End Region
End Class
End Namespace
