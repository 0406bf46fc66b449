' Declares the designer half of a Windows Forms form: its controls as fields, public and private
' state fields, Declare bindings to gdi32 text and font functions, and a Dispose override.
' Controls declared WithEvents can be wired to handlers with Handles clauses in the other half of
' the partial class.
Namespace LedgerBalances
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class LedgerBalanceForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	Public HelpToolTip As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents allows Handles clauses on these controls; HelpToolTip above lacks it, so its
	''' events cannot be handled that way.
	''' </summary>
	Public WithEvents cmdScadeForni As System.Windows.Forms.Button
	Public WithEvents cmdScadeClienti As System.Windows.Forms.Button
	Public WithEvents cmdApplica As System.Windows.Forms.Button
	Public WithEvents chkHideSaldate As System.Windows.Forms.CheckBox
	Public WithEvents mskData2 As mrTextbox.mrTextbox
	Public WithEvents mskData1 As mrTextbox.mrTextbox
	Public WithEvents txtGiorniFiltro As mrTextbox.mrTextbox
	Public WithEvents txtMastro As mrTextbox.mrTextbox
	Public WithEvents txtCodConto As mrTextbox.mrTextbox
	Public WithEvents lblNomeConto As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblTesto2 As System.Windows.Forms.Label
	Public WithEvents lblTesto As System.Windows.Forms.Label
	Public WithEvents lblData As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
#End Region

	''' <summary>
	''' None of these fields has an initializer, so each starts as 0, False, Nothing or Color.Empty
	''' until other code sets it.
	''' </summary>
	Public ExitKeyCode As Short
	Public IsReadOnly As Boolean
	Public _startDateText As String
	Public _endDateText As String
	Public ReportMode As String
	Public _isFilterEnabled As Boolean
	Private _isLoaded As Boolean
	Private _reportName As String
	Private _statusIcon As Object
	Private _reportCode As String
	Private _pageCount As Short
	Private _backColor As Color
	Private _rowCount As Integer
	Private _fontSize As Short

	''' <summary>
	''' Alias binds to the ANSI TextOutA export, so the string is marshalled as single-byte
	''' characters; handles are passed as 32-bit Integer values.
	''' </summary>
	Private Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hdc As Integer,
	                                                               ByVal X As Integer,
	                                                               ByVal Y As Integer,
	                                                               ByRef lpString As String,
	                                                               ByVal nCount As Integer) As Integer

	Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As Integer, ByVal crColor As Integer) As Integer
	Private Declare Function SetFontSize Lib "gdi32" (ByVal hdc As Integer, ByVal iSize As Integer) As Integer

	''' <summary>
	''' A font created here is normally selected into the device context, the previous object
	''' reselected after drawing, then freed with DeleteObject, or the GDI handle leaks.
	''' </summary>
	Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef lpLogFont As FontInfo) As Integer
	Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer

	Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is False when called from a finalizer, so managed components are released only
		' on an explicit Dispose, while the base call always runs.
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

End Class
End Namespace
