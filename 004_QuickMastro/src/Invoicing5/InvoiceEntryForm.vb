' Declares the controls and working state of a Windows Forms form for entering an invoice:
' customer, account, VAT-code and date text boxes, invoice and account grids, protocol and
' register labels, attachment and number-navigation buttons, and a status bar with fourteen
' panels. The DesignerGenerated attribute marks the class for the Windows Forms designer. Partial
' lets other declarations of InvoiceEntryForm in the same project and namespace combine with this
' one into a single class. The control fields are WithEvents so Handles clauses can bind their
' events, and the plain fields after them carry numbers, codes, dates, flags and attachment paths
' between the form's methods.
Namespace Invoicing5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This stays Nothing until code assigns it. Components placed in it can be disposed together
    ''' with it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Unlike the controls below, the tooltip is not WithEvents, so no Handles clause can bind to
    ''' its events. It is Public, but because the class is Friend it can be reached only from the
    ''' same assembly.
    ''' </summary>
    Public _toolTipHelp As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Assigning a new instance to a WithEvents field moves any Handles-clause handlers from the
    ''' old control to the new one, so replacing a control this way keeps its event wiring.
    ''' </summary>
    Friend WithEvents _gcFrame As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The mrTextbox fields come mostly in code and description pairs, such as customer code and
    ''' customer description. Each is its own field, and nothing in these declarations links a code
    ''' box to its description box.
    ''' </summary>
    Friend WithEvents _customerDescriptionBox As mrTextbox.mrTextbox
    Friend WithEvents _customerCodeBox As mrTextbox.mrTextbox
    Friend WithEvents _invoiceDescriptionBox As mrTextbox.mrTextbox
    Friend WithEvents _invoiceTotalMaskBox As mrTextbox.mrTextbox
    Friend WithEvents _invoiceFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _helpButton As System.Windows.Forms.Button
    Friend WithEvents _accountDescriptionBox As mrTextbox.mrTextbox
    Friend WithEvents _accountBox As mrTextbox.mrTextbox
    ''' <summary>
    ''' _invoiceTotalBox and _invoiceTotalMaskBox are separate fields of the same type, so code that
    ''' updates the total must choose the one it means.
    ''' </summary>
    Friend WithEvents _invoiceTotalBox As mrTextbox.mrTextbox
    Friend WithEvents _operationDescriptionBox As mrTextbox.mrTextbox
    Friend WithEvents _invoiceNumberBox As mrTextbox.mrTextbox
    Friend WithEvents _totalLabel As System.Windows.Forms.Label
    Friend WithEvents _invoiceNumberLabel As System.Windows.Forms.Label
    Friend WithEvents _accountLabel As System.Windows.Forms.Label
    Friend WithEvents _invoiceAccountsFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _referenceYearBox As mrTextbox.mrTextbox
    Friend WithEvents _referenceYearLabel As System.Windows.Forms.Label
    Friend WithEvents _listFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _okButton As System.Windows.Forms.Button
    Friend WithEvents _vatPeriodLabel As System.Windows.Forms.Label
    Friend WithEvents _documentTypeLabel As System.Windows.Forms.Label
    Friend WithEvents _vatRegisterLabel1 As System.Windows.Forms.Label
    Friend WithEvents _vatProtocolLabel1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The suffixes 0 and 1 on the VAT register and protocol labels are only part of their names.
    ''' These are separate fields, not array elements, so code cannot loop over them by index.
    ''' </summary>
    Friend WithEvents _vatRegisterLabel0 As System.Windows.Forms.Label
    Friend WithEvents _registerLabel As System.Windows.Forms.Label
    Friend WithEvents _vatProtocolLabel0 As System.Windows.Forms.Label
    Friend WithEvents _protocolLabel As System.Windows.Forms.Label
    Friend WithEvents _vatProtocolFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _documentDateBox As mrTextbox.mrTextbox
    Friend WithEvents _registerDateBox As mrTextbox.mrTextbox
    Friend WithEvents _vatDateBox As mrTextbox.mrTextbox
    Friend WithEvents _vatLabel As System.Windows.Forms.Label
    Friend WithEvents _dataFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _statusPanel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents _mskProgress2Label As System.Windows.Forms.Label
    Friend WithEvents _mskProgress1Label As System.Windows.Forms.Label
    ''' <summary>
    ''' These labels are declared in the order 2, 1, 0. Field declaration order does not set layout
    ''' or tab order, so that order has no effect on screen.
    ''' </summary>
    Friend WithEvents _mskProgress0Label As System.Windows.Forms.Label
    Friend WithEvents _documentTypeDisplay As System.Windows.Forms.Label
    Friend WithEvents _invoiceAccountsGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _gcGrid As UC_FLEXGRID.UC_DataGridView
    ''' <summary>
    ''' All three grids share the UC_FLEXGRID.UC_DataGridView type, so one handler can serve several
    ''' grids by listing each of them in its Handles clause.
    ''' </summary>
    Friend WithEvents _invoiceGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _deleteButton As System.Windows.Forms.Button
    Friend WithEvents _tabControl As System.Windows.Forms.TabControl
    Friend WithEvents _rateiCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _vatNumberLabel As System.Windows.Forms.Label
    Friend WithEvents _rateiFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _rateiGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _rateiHelpLabel As System.Windows.Forms.Label
    Friend WithEvents _saveFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _attachmentsFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _eraseAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents _showAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents _addAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents _statusPanel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel14 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _dynamicTotalButton As System.Windows.Forms.Button
    Friend WithEvents _navigationFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _previousNumberButton As System.Windows.Forms.Button
    Friend WithEvents _nextNumberButton As System.Windows.Forms.Button
    Friend WithEvents _showFteButton As System.Windows.Forms.Button
    Friend WithEvents _purchaseVatDescriptionBox As mrTextbox.mrTextbox
    Friend WithEvents _purchaseVatCodeBox As mrTextbox.mrTextbox
    Friend WithEvents _salesVatDescriptionBox As mrTextbox.mrTextbox
    Friend WithEvents _salesVatCodeBox As mrTextbox.mrTextbox

    ''' <summary>
    ''' These three String fields are Public, so code in the same assembly can set them before the
    ''' form is shown. Until they are set, they are Nothing.
    ''' </summary>
    Public CurrentNumber As String
    Public OperationMode As String
    Public CurrentUser As String
    '----------------------------
    Private NextSalesNumber As String
    ''' <summary>
    ''' An unset String holds Nothing. Comparing it with VB's = operator works, but calling a member
    ''' such as Length on it throws a NullReferenceException.
    ''' </summary>
    Private NextPurchaseNumber As String
    ''' <summary>
    ''' Integer and Boolean working values start at 0 and False. Code that reads them before the
    ''' invoice values are loaded sees those defaults.
    ''' </summary>
    Private FirstSequence As Integer
    Private PurchaseRegisterIndex As Integer
    Private ConfigValue2 As String
    Private ConfigValue1 As String
    Private SalesVatCode As String
    Private PurchaseVatCode As String
    Private CurrentStatus As String
    Private Prefix As String
    Private SupplierCode As String
    ''' <summary>
    ''' _operationDescription is a plain String, distinct from the _operationDescriptionBox control.
    ''' Editing the box's text does not by itself change this field.
    ''' </summary>
    Private _operationDescription As String
    Private RegistrationDate As String
    Private DocumentDate As String
    ''' <summary>
    ''' This field is separate from _isLocked below. VB names are case-insensitive, but the leading
    ''' underscore makes them two different fields, so setting one never changes the other.
    ''' </summary>
    Private IsLocked As Boolean
    ''' <summary>
    ''' A Boolean has no unset state, so False cannot tell "never assigned" apart from "assigned
    ''' False".
    ''' </summary>
    Private SecondaryFlag As Boolean
    Private ConfigValue3 As String
    Private ConfigValue6 As String
    Private ConfigValue4 As String
    Private ConfigValue5 As String
    ''' <summary>
    ''' Short holds only -32768 to 32767. Assigning a value outside that range raises an overflow
    ''' exception.
    ''' </summary>
    Private ExitCode As Short
    Private AuxiliaryText As String
    Private AccountFilter As String
    Private RecordKey As String
    ''' <summary>
    ''' The three path strings and the AttachmentRemoved flag are separate fields. Clearing one path
    ''' leaves the other two as they were.
    ''' </summary>
    Private AttachmentPath As String
    ''' <summary>
    ''' LastAttachmentPath is separate from AttachmentPath, so code can keep the previous path while
    ''' AttachmentPath changes.
    ''' </summary>
    Private LastAttachmentPath As String
    Private AttachmentRemoved As Boolean
    Private FilterText As String
    Private _protocolNote As String
    ''' <summary>
    ''' _protocolNote and _vatNote are plain strings, separate from the _protocolLabel and _vatLabel
    ''' controls. To show one of them, code must assign it to a control's Text.
    ''' </summary>
    Private _vatNote As String

    Private SearchText As String
    ''' <summary>
    ''' Like the other working strings, SearchText and SortText keep the last value assigned to them
    ''' for as long as this form instance exists.
    ''' </summary>
    Private SortText As String
End Class
End Namespace
