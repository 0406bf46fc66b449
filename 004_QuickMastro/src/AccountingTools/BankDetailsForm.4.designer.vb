Namespace AccountingTools
Partial Class BankDetailsForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents Label74Ter_2 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents FrameAliqScorporo As System.Windows.Forms.Panel
	Public WithEvents txtCreditoDiCosto As mrTextbox.mrTextbox
	Public WithEvents helpRegMarg As System.Windows.Forms.Label
	Public WithEvents LabelCredCosto As System.Windows.Forms.Label
	Public WithEvents FrameRegMarg As System.Windows.Forms.Panel
	Public WithEvents FrameRegSpeciali As System.Windows.Forms.GroupBox
	Public WithEvents chkNewRitenute As System.Windows.Forms.CheckBox
	Public WithEvents chkAutotrasportatori As System.Windows.Forms.CheckBox
	Public WithEvents chkIVAFORFETTARIA As System.Windows.Forms.CheckBox
	Public WithEvents _txtProgIncassiIVA_0 As mrTextbox.mrTextbox
	Public WithEvents txtDataBlockCO As mrTextbox.mrTextbox
	Public WithEvents txtDataBlockLibGio As mrTextbox.mrTextbox
	Public WithEvents _Label8_52 As System.Windows.Forms.Label
	Public WithEvents _Label8_85 As System.Windows.Forms.Label
	Public WithEvents _Label8_86 As System.Windows.Forms.Label
	Public WithEvents FrameLibGiornale As System.Windows.Forms.GroupBox
	Public WithEvents OssRegimeCheck1 As System.Windows.Forms.CheckBox
	Public WithEvents FarmersRegimeCheck1 As System.Windows.Forms.CheckBox
	Public WithEvents _txtProgAcqIVA_0 As mrTextbox.mrTextbox
	Public WithEvents _txtDataBlockFA_0 As mrTextbox.mrTextbox
	Public WithEvents _txtProgVenIVA_0 As mrTextbox.mrTextbox
	Public WithEvents _txtDataBlockFV_0 As mrTextbox.mrTextbox
	Public WithEvents _Label8_45 As System.Windows.Forms.Label
	Public WithEvents _Label8_81 As System.Windows.Forms.Label
	Public WithEvents _Label8_44 As System.Windows.Forms.Label
	Public WithEvents _Label8_77 As System.Windows.Forms.Label
	Public WithEvents frameA As System.Windows.Forms.Panel
	Public WithEvents _SSTabRegistri_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents OssRegimeCheck2 As System.Windows.Forms.CheckBox
	Public WithEvents FarmersRegimeCheck2 As System.Windows.Forms.CheckBox
	Public WithEvents _txtProgAcqIVA_1 As mrTextbox.mrTextbox
	Public WithEvents _txtProgVenIVA_1 As mrTextbox.mrTextbox
	Public WithEvents _txtDataBlockFA_1 As mrTextbox.mrTextbox
	Public WithEvents _txtDataBlockFV_1 As mrTextbox.mrTextbox
	Public WithEvents _Label8_46 As System.Windows.Forms.Label
	Public WithEvents _Label8_47 As System.Windows.Forms.Label
	Public WithEvents _Label8_78 As System.Windows.Forms.Label
	Public WithEvents _Label8_82 As System.Windows.Forms.Label
	Public WithEvents Frame13 As System.Windows.Forms.Panel
	Public WithEvents _SSTabRegistri_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents OssRegimeCheck3 As System.Windows.Forms.CheckBox
#End Region
End Class
End Namespace
