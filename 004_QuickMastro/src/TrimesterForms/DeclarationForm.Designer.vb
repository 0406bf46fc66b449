Namespace TrimesterForms
Partial Friend Class DeclarationForm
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
	Public WithEvents txtAnnoImposta As mrTextbox.mrTextbox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents txtPartitaIVAControllante As mrTextbox.mrTextbox
	Public WithEvents txtUltimoMese As mrTextbox.mrTextbox
	Public WithEvents txtLiqDelGruppo As mrTextbox.mrTextbox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _Label8_2 As System.Windows.Forms.Label
	Public WithEvents _Label8_4 As System.Windows.Forms.Label
	Public WithEvents FrameGruppo As System.Windows.Forms.GroupBox
	Public WithEvents txtDataImpegno As mrTextbox.mrTextbox
	Public WithEvents txtCodFiscaleIntermediario As mrTextbox.mrTextbox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents txtCodFiscSocDichiarante As mrTextbox.mrTextbox
	Public WithEvents txtCodCaricaDic As mrTextbox.mrTextbox
	Public WithEvents txtCodFiscaleDichiarante As mrTextbox.mrTextbox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents _Label8_0 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txtCodFiscaleContrib As mrTextbox.mrTextbox
	Public WithEvents txtPartitaIVAContrib As mrTextbox.mrTextbox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label48 As System.Windows.Forms.Label
	Public WithEvents frameContrib As System.Windows.Forms.GroupBox
	Public WithEvents FrameFrontespizio As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents FrameQuadroVP As System.Windows.Forms.GroupBox
	Public WithEvents _Tab_VP_1 As System.Windows.Forms.TabPage
	Public WithEvents ssTabPage1 As System.Windows.Forms.TabControl
#End Region 
End Class
End Namespace
