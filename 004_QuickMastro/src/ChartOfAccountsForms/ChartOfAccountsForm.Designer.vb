Namespace ChartOfAccountsForms
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class ChartOfAccountsForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents workGrid As UC_FLEXGRID.UC_DataGridView
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents txtDataReg As mrTextbox.mrTextbox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _txtDeskConto_0 As mrTextbox.mrTextbox
	Public WithEvents _txtCodice_0 As mrTextbox.mrTextbox
	Public WithEvents _txtCodice_1 As mrTextbox.mrTextbox
	Public WithEvents _txtCodice_2 As mrTextbox.mrTextbox
	Public WithEvents _txtDeskConto_1 As mrTextbox.mrTextbox
	Public WithEvents _txtDeskConto_2 As mrTextbox.mrTextbox
	Public WithEvents _txtDescrizione_0 As mrTextbox.mrTextbox
	Public WithEvents _txtDescrizione_1 As mrTextbox.mrTextbox
	Public WithEvents _txtDescrizione_2 As mrTextbox.mrTextbox
	Public WithEvents _txtDescrizione_3 As mrTextbox.mrTextbox
	Public WithEvents _txtDescrizione_4 As mrTextbox.mrTextbox
	Public WithEvents txtMastroAttivo As mrTextbox.mrTextbox
	Public WithEvents txtMastroPassivo As mrTextbox.mrTextbox
#End Region 
	Private _closeConfirmed As Boolean
End Class
End Namespace
