' Holds the designer-side part of a form class: its Dispose override, its WithEvents control
' fields and a block of state fields. Nothing in this part reads or writes the state fields.
Namespace Invoicing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Releases _components only on explicit disposal, not during finalization, then always lets
	''' the base Form release its handle and child controls.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			' _components stays Nothing unless something assigns it, so this check prevents a
			' NullReferenceException.
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	''' <summary>
	''' HelpHints is not declared WithEvents, so Handles clauses cannot bind to its events.
	''' </summary>
	Public HelpHints As System.Windows.Forms.ToolTip
	Public WithEvents cmdContabilizza As System.Windows.Forms.Button
	Public WithEvents chkTotale As System.Windows.Forms.CheckBox
	Public WithEvents txtTotale As mrTextbox.mrTextbox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents chkQualsiasiConto As System.Windows.Forms.CheckBox
	Public WithEvents txtGiorniRate As mrTextbox.mrTextbox
	Public WithEvents chkFineMese As System.Windows.Forms.CheckBox
	Public WithEvents chkRateNN As System.Windows.Forms.CheckBox
	Public WithEvents cmdApplica As System.Windows.Forms.Button
	Public WithEvents chkRate4 As System.Windows.Forms.CheckBox
	Public WithEvents chkRate3 As System.Windows.Forms.CheckBox
	Public WithEvents chkRate2 As System.Windows.Forms.CheckBox
	Public WithEvents txtRateUguali As mrTextbox.mrTextbox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
#End Region 

	''' <summary>
	''' These fields sit outside the designer region, so the designer does not regenerate them.
	''' Public fields apply no validation on assignment.
	''' </summary>
	Public StatusMessage As String
	Public CompanyTypeCode As String
	Public CustomerCode As String
	Public InvoiceDate As String
	Public FilterText As String
	Public OperationDescription As String
	Public AccountingEnabled As Boolean
	Public ForceTotalCalculation As Boolean
	Public IsDirty As Boolean
	Public CreditNote As Boolean
	''' <summary>
	''' Decimal fields start at 0 and String fields at Nothing until assigned.
	''' </summary>
	Public TotalAmount As Decimal
	Public RateAmount As Decimal
	Public CashCode As String
	Public AllAccounts As Boolean
	Private DescriptionPrefix As String
	Private _focusPending As Boolean
	Private _isValidated As Boolean
	Private LinkedDescription As String
	Public DefaultAmount As Decimal
End Class
End Namespace
