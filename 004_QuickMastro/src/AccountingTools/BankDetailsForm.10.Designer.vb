Namespace AccountingTools
Partial Friend Class BankDetailsForm
	Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents BankGroupBoxArray As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents Label2 As FormControls.ControlCollections.LabelCollection
	Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
	Public WithEvents _txtCAB_5 As mrTextbox.mrTextbox
	Public WithEvents _txtABI_5 As mrTextbox.mrTextbox
	Public WithEvents _txtNumCC_5 As mrTextbox.mrTextbox
	Public WithEvents _txtIBAN_5 As mrTextbox.mrTextbox
	Public WithEvents _txtBIC_5 As mrTextbox.mrTextbox
	Public WithEvents _txtIstitutoFinanziario_5 As mrTextbox.mrTextbox
	Public WithEvents _txtCAB_6 As mrTextbox.mrTextbox
	Public WithEvents _txtABI_6 As mrTextbox.mrTextbox
	Public WithEvents _txtNumCC_6 As mrTextbox.mrTextbox
	Public WithEvents _txtIBAN_6 As mrTextbox.mrTextbox
	Public WithEvents _txtBIC_6 As mrTextbox.mrTextbox
	Public WithEvents _txtIstitutoFinanziario_6 As mrTextbox.mrTextbox
	Public WithEvents _txtCAB_7 As mrTextbox.mrTextbox
	Public WithEvents _txtABI_7 As mrTextbox.mrTextbox
	Public WithEvents _txtNumCC_7 As mrTextbox.mrTextbox
	Public WithEvents _txtIBAN_7 As mrTextbox.mrTextbox
	Public WithEvents _txtBIC_7 As mrTextbox.mrTextbox
	Public WithEvents _txtIstitutoFinanziario_7 As mrTextbox.mrTextbox
	Public WithEvents _txtCAB_8 As mrTextbox.mrTextbox
	Public WithEvents _txtABI_8 As mrTextbox.mrTextbox
	Public WithEvents _txtNumCC_8 As mrTextbox.mrTextbox
	Public WithEvents _txtIBAN_8 As mrTextbox.mrTextbox
	Public WithEvents _txtBIC_8 As mrTextbox.mrTextbox
	Public WithEvents _txtIstitutoFinanziario_8 As mrTextbox.mrTextbox
	Public WithEvents _txtCAB_9 As mrTextbox.mrTextbox
	Public WithEvents _txtABI_9 As mrTextbox.mrTextbox
	Public WithEvents _txtNumCC_9 As mrTextbox.mrTextbox
	Public WithEvents _txtIBAN_9 As mrTextbox.mrTextbox
	Public WithEvents _txtBIC_9 As mrTextbox.mrTextbox
	Public WithEvents _txtIstitutoFinanziario_9 As mrTextbox.mrTextbox
	Public WithEvents SexOptionGroup As FormControls.ControlCollections.RadioButtonCollection
	Public WithEvents cmdCancel As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents cmdOK As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents SalvaAccessiButtonArray As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents txtABI As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents BicTextBoxArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents txtCAB As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents DataBlockFaTextBoxArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents DataBlockFvTextBoxArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents txtIBAN As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents txtIntestazione As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region
End Class
End Namespace
