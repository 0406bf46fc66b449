Namespace BankForms
Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents cmdTelematico As System.Windows.Forms.Button
	Public WithEvents cmdRavv As System.Windows.Forms.Button
	Public WithEvents chkColori As System.Windows.Forms.CheckBox
	Public WithEvents chkData As System.Windows.Forms.CheckBox
	Public WithEvents cmdRegistra As System.Windows.Forms.Button
	Public WithEvents btnStampa As System.Windows.Forms.Button
	Public WithEvents btnUscita As System.Windows.Forms.Button
	Public WithEvents txtDataF24 As mrTextbox.mrTextbox
	Public WithEvents txtCodBanca As mrTextbox.mrTextbox
	Public WithEvents txtCAB As mrTextbox.mrTextbox
	Public WithEvents txtAnnoNonCoincidente As mrTextbox.mrTextbox
	Public WithEvents txtDelegaIrrevocabile As mrTextbox.mrTextbox
	Public WithEvents txtAgenzia As mrTextbox.mrTextbox
	Public WithEvents txtProvBanca As mrTextbox.mrTextbox
	Public WithEvents SaldoFinale As mrTextbox.mrTextbox
	Public WithEvents _Label99_1 As System.Windows.Forms.Label
	Public WithEvents Label90 As System.Windows.Forms.Label
	Public WithEvents Label89 As System.Windows.Forms.Label
	Public WithEvents Label88 As System.Windows.Forms.Label
	Public WithEvents Label87 As System.Windows.Forms.Label
	Public WithEvents Label84 As System.Windows.Forms.Label
	Public WithEvents Label83 As System.Windows.Forms.Label
	Public WithEvents Label73 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _txtCodTrib_0 As mrTextbox.mrTextbox
	Public WithEvents _txtCodTrib_1 As mrTextbox.mrTextbox
	Public WithEvents _txtCodTrib_2 As mrTextbox.mrTextbox
	Public WithEvents _txtCodTrib_3 As mrTextbox.mrTextbox
	Public WithEvents _txtCodTrib_4 As mrTextbox.mrTextbox
	Public WithEvents _txtCodTrib_5 As mrTextbox.mrTextbox
	Public WithEvents _txtRate_0 As mrTextbox.mrTextbox
	Public WithEvents _txtRate_1 As mrTextbox.mrTextbox
	Public WithEvents _txtRate_2 As mrTextbox.mrTextbox
	Public WithEvents _txtRate_3 As mrTextbox.mrTextbox
	Public WithEvents _txtRate_4 As mrTextbox.mrTextbox
	Public WithEvents _txtRate_5 As mrTextbox.mrTextbox
	Public WithEvents _txtAnno_0 As mrTextbox.mrTextbox
	Public WithEvents _txtAnno_1 As mrTextbox.mrTextbox
	Public WithEvents _txtAnno_2 As mrTextbox.mrTextbox
	Public WithEvents _txtAnno_3 As mrTextbox.mrTextbox
	Public WithEvents _txtAnno_4 As mrTextbox.mrTextbox
	Public WithEvents _txtAnno_5 As mrTextbox.mrTextbox
	Public WithEvents _txtDebito_0 As mrTextbox.mrTextbox
	Public WithEvents _txtDebito_1 As mrTextbox.mrTextbox
	Public WithEvents _txtDebito_2 As mrTextbox.mrTextbox
	Public WithEvents _txtDebito_3 As mrTextbox.mrTextbox
	Public WithEvents _txtDebito_4 As mrTextbox.mrTextbox
	Public WithEvents _txtDebito_5 As mrTextbox.mrTextbox
#End Region 
End Class
End Namespace
