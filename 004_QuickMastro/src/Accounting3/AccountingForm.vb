' Declares the designer-generated part of a Windows Forms form with a filter group of masked text
' boxes and checkboxes, a load button, a grid, a tooltip and a save dialog. Dispose releases the
' designer's component container before the base form is disposed. Public and private fields keep
' the invoice, registration, payment, account, date-range and total values as state on each form
' instance.
Imports UC_FLEXGRID
Imports System.Drawing.Printing
Imports ClsPdf.ExportTableToPdfNet
Imports Newtonsoft.Json
Imports Licensing

Namespace Accounting3
	<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
	Partial Friend Class AccountingForm
		Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
		<System.Diagnostics.DebuggerNonUserCode()> _
		Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
			' Managed components are released only on an explicit Dispose call, not when a
			' finalizer passes False.
			If Disposing Then
				If Not _components Is Nothing Then
					_components.Dispose()
				End If
			End If
			' The base call runs in every case, so the form's own resources are freed even when
			' _components is Nothing.
			MyBase.Dispose(Disposing)
		End Sub
		'Required by the Windows Form Designer
		Private _components As System.ComponentModel.IContainer
		Public ToolTipHint As System.Windows.Forms.ToolTip
		Public WithEvents chkShowIBAN As System.Windows.Forms.CheckBox
		Public WithEvents cmdLoadDati As System.Windows.Forms.Button
		Public WithEvents mskConto As mrTextbox.mrTextbox
		Public WithEvents mskData2 As mrTextbox.mrTextbox
		Public WithEvents mskData1 As mrTextbox.mrTextbox
		Public WithEvents txtNumFattura As mrTextbox.mrTextbox
		Public WithEvents txtTipoPagamento As mrTextbox.mrTextbox
		Public WithEvents txtNumReg As mrTextbox.mrTextbox
		Public WithEvents Label10 As System.Windows.Forms.Label
		Public WithEvents Label8 As System.Windows.Forms.Label
		Public WithEvents Label9 As System.Windows.Forms.Label
		Public WithEvents Label5 As System.Windows.Forms.Label
		Public WithEvents Label4 As System.Windows.Forms.Label
		Public WithEvents labelCliForni As System.Windows.Forms.Label
		Public WithEvents frameFiltro As System.Windows.Forms.GroupBox
		Public WithEvents chkScadeAutomatico As System.Windows.Forms.CheckBox
		Public WithEvents chkDataScadenza As System.Windows.Forms.CheckBox
		Public SaveDialog As System.Windows.Forms.SaveFileDialog
		''' <summary>
		''' FlexConti is Friend, so unlike the other Public controls it is reachable only within
		''' this assembly.
		''' </summary>
		Friend WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
#End Region

		Public ExitCode As Int16
		Public InvoiceNumber As String
		Public RegistrationNumber As String

		Public IsSelected As Boolean

		Public PaymentType As String
		Public AccountCode As String
		Public AccountDescription As String
		''' <summary>
		''' Both dates are plain strings, not Date values, so they carry no ordering or validity of
		''' their own.
		''' </summary>
		Public DateFrom As String
		Public DateTo As String
		Public OperationMode As String
		Public AccountText As String
		Private _isFiltering As Boolean
		''' <summary>
		''' Decimal keeps summed amounts exact without binary floating-point rounding, and starts at
		''' 0.
		''' </summary>
		Public SelectedTotal As Decimal
	End Class
End Namespace
