Namespace BulkMail
Partial Friend Class BulkMailForm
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
	Public WithEvents chkRicevuta As System.Windows.Forms.CheckBox
	Public WithEvents frameOpzioni As System.Windows.Forms.GroupBox
	Public WithEvents txtReplyTo As System.Windows.Forms.TextBox
	Public WithEvents BccTextBox As System.Windows.Forms.TextBox
	Public WithEvents txtCC As System.Windows.Forms.TextBox
	Public WithEvents textToEmail As System.Windows.Forms.TextBox
	Public WithEvents textSenderName As System.Windows.Forms.TextBox
	Public WithEvents textSenderEmail As System.Windows.Forms.TextBox
	Public WithEvents LabelHelpReply As System.Windows.Forms.Label
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents LabelDestinatario As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents CcLabel As System.Windows.Forms.Label
	Public WithEvents BccLabel As System.Windows.Forms.Label
	Public WithEvents FrameMittente As System.Windows.Forms.GroupBox
    Public WithEvents textBody As System.Windows.Forms.TextBox
    Public WithEvents FrameMsg As System.Windows.Forms.Panel
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents listAttachments As System.Windows.Forms.ListBox
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.Panel
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents textHtmlBody As System.Windows.Forms.TextBox
	Public WithEvents FrameMSGHTML As System.Windows.Forms.Panel
	Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents flexStatus As UC_FLEXGRID.UC_DataGridView
	Public WithEvents Label24 As System.Windows.Forms.Label
	Public WithEvents lblEmailScartate As System.Windows.Forms.Label
	Public WithEvents lblInviiCompletati As System.Windows.Forms.Label
	Public WithEvents lblInviiFalliti As System.Windows.Forms.Label
	Public WithEvents lblEmailAccodate As System.Windows.Forms.Label
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents Label21 As System.Windows.Forms.Label
	Public WithEvents label30 As System.Windows.Forms.Label
	Public WithEvents Frame7 As System.Windows.Forms.Panel
	Public WithEvents _SSTabConfiguraz_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _SSTabConfiguraz_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents SSTabConfiguraz As System.Windows.Forms.TabControl
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents frameHelp As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBarMain_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBarMain_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBarMain_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBarMain_Panel4 As System.Windows.Forms.ToolStripStatusLabel
#End Region 
End Class
End Namespace
