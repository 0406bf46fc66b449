' Holds the control references and per-form working state of a Windows Forms form, and disposes
' its designer component container before the base form cleans up.
Namespace InvoiceEntry6
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	Public _toolTip As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents lets any handler declared with Handles on this field attach automatically
	''' whenever a control is assigned to it.
	''' </summary>
	Public WithEvents cmdMatricola As System.Windows.Forms.Button
	Public WithEvents _OptionNReg_3 As System.Windows.Forms.RadioButton
	Public WithEvents _OptionNReg_2 As System.Windows.Forms.RadioButton
	Public WithEvents _OptionNReg_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OptionNReg_0 As System.Windows.Forms.RadioButton
	Public WithEvents txtCodCausale As mrTextbox.mrTextbox
	Public WithEvents lblConto As System.Windows.Forms.Label
	Public WithEvents frameClifornitore As System.Windows.Forms.GroupBox
	Public WithEvents cmdAzzera As System.Windows.Forms.Button
	Public WithEvents txtTotFattura As mrTextbox.mrTextbox
	Public WithEvents txtTotQuantita As mrTextbox.mrTextbox
	Public WithEvents lblTotale As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents frameBtn As System.Windows.Forms.GroupBox
	Public WithEvents optNota As System.Windows.Forms.RadioButton
	Public WithEvents optFattura As System.Windows.Forms.RadioButton
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtDataDoc As mrTextbox.mrTextbox

	Public CurrentIndex As Short
	Dim _rowCount As Integer
	Dim _lastValue As Object
	Dim _currentKey As String
	Public _documentCode As String
	Public _documentNote As String
	Public _supplierCode As String
	Public _bankCode As String
	Public _vatCode As String

    Private _isBusy As Boolean
    Private _editedValue As Object
    Private _originalValue As Object
    Private _pendingValue As Object
    Private _quantityTotal As Double
    ''' <summary>
    ''' Decimal keeps base-ten amounts exact, so 0.1 plus 0.2 sums to exactly 0.3, unlike the Double
    ''' fields beside it.
    ''' </summary>
    Private _amountTotal As Decimal
    Private _unitPrice As Double
	Private _selectedCause As String
	Private _resultState As Integer
	Private _lastRow As Integer

	''' <summary>
	''' The DebuggerNonUserCode attribute makes the debugger step over this method.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True on an explicit Dispose call and False from the finalizer, where
		' managed components must not be touched.
		If Disposing Then
			' The check skips disposal when no component container was ever created.
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		' The base call runs on both paths, so the form itself is released even when Disposing is
		' False.
		MyBase.Dispose(Disposing)
	End Sub
End Class
End Namespace
