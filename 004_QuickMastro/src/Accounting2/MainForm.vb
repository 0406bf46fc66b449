' Declares the main window's controls (menu strip and items, group boxes, buttons, labels and a
' tooltip) as public fields, with WithEvents on all but the tooltip so handlers in the partial
' class can attach through Handles clauses, alongside a few state fields.
Namespace Accounting2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
	Inherits System.Windows.Forms.Form
	#Region " Windows Form Designer generated code "
	''' <summary>
	''' The GDI brush color is passed as a packed Integer, and the brush handle comes back as a
	''' plain Integer.
	''' </summary>
	Private Declare Ansi Function CreateSolidBrush Lib "gdi32" (ByVal color As Integer) As Integer
	
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Child components are released only on an explicit Dispose, not on the finalizer path.
		If Disposing Then
			' The container may never have been created, so it is checked before disposal.
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		' The base form is disposed whether or not Disposing is set.
		MyBase.Dispose(Disposing)
	End Sub
	
	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	Public HelpToolTip As System.Windows.Forms.ToolTip
	Public WithEvents mnuAliqIVA As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuUtilita As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents FrameIVA As System.Windows.Forms.GroupBox
	Public WithEvents cmdAnagrafica As System.Windows.Forms.Button
	Public WithEvents cmdSeekCliente As System.Windows.Forms.Button
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents labelPERIODO As System.Windows.Forms.Label
	Public WithEvents lblPeriodo As System.Windows.Forms.Label
	Public WithEvents lblAzienda As System.Windows.Forms.Label
	Public WithEvents lblAnnoArchivi As System.Windows.Forms.Label
	Public WithEvents labelAnnoArchivi As System.Windows.Forms.Label
	
#End Region 
	Public _stateValue As Integer
	Private _initialized As Boolean
	Private _textBuffer As String
	Private _currentFilter As String
	Private _currentMode As Short
End Class
End Namespace
