' Declares a Windows Forms form class that holds its controls and working state as fields: labels,
' buttons, check boxes, group box frames, mrTextbox.mrTextbox inputs, two
' UC_FLEXGRID.UC_DataGridView grids and a status strip with fourteen status labels. The controls
' are declared WithEvents, so handlers bound with Handles clauses follow whichever instance each
' field holds. Below the region, public string fields sit beside private text, flag and Decimal
' fields, and since the class is Friend even its public members are reachable only inside the
' assembly.
Namespace InvoiceForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' Components added to an IContainer are disposed together when the container itself is
	''' disposed.
	''' </summary>
	Private _components As System.ComponentModel.IContainer
	''' <summary>
	''' Public, unlike the other controls, and not WithEvents, so no Handles clause can bind to its
	''' events.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' With WithEvents, assigning a new instance moves any Handles-bound handlers from the old
	''' control to the new one, and assigning Nothing detaches them.
	''' </summary>
	Friend WithEvents ShowFteButton As System.Windows.Forms.Button
	Friend WithEvents IvaCashCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents TotalInvoiceMask As mrTextbox.mrTextbox
	Friend WithEvents OperationDescMask As mrTextbox.mrTextbox
	Friend WithEvents InvoiceNumberMask As mrTextbox.mrTextbox
	Friend WithEvents WithholdingAdvanceText As mrTextbox.mrTextbox
	Friend WithEvents OtherWithholdingsText As mrTextbox.mrTextbox
	Friend WithEvents WithheldTaxableText As mrTextbox.mrTextbox
	Friend WithEvents WithheldTaxableLabel As System.Windows.Forms.Label
	Friend WithEvents OtherWithholdingsLabel As System.Windows.Forms.Label
	Friend WithEvents WithholdingAdvanceLabel As System.Windows.Forms.Label
	Friend WithEvents InvoiceNumberLabel As System.Windows.Forms.Label
	Friend WithEvents SixthCaptionLabel As System.Windows.Forms.Label
	Friend WithEvents TotalLabel As System.Windows.Forms.Label
	Friend WithEvents TotalInvoiceFrame As System.Windows.Forms.GroupBox
	Friend WithEvents EraseAttachmentButton As System.Windows.Forms.Button
	Friend WithEvents ShowAttachmentButton As System.Windows.Forms.Button
	Friend WithEvents AttachInsertButton As System.Windows.Forms.Button
	Friend WithEvents AttachmentsFrame As System.Windows.Forms.GroupBox
	Friend WithEvents LastAccountButton As System.Windows.Forms.Button
	Friend WithEvents NewCustomerButton As System.Windows.Forms.Button
	Friend WithEvents AccountDescMask As mrTextbox.mrTextbox
	Friend WithEvents AccountMask As mrTextbox.mrTextbox
	Friend WithEvents PrecedingInvoiceLabel As System.Windows.Forms.Label
	Friend WithEvents VatNumberLabel As System.Windows.Forms.Label
	Friend WithEvents AccountLabel As System.Windows.Forms.Label
	Friend WithEvents SupplierFrame As System.Windows.Forms.GroupBox
	Friend WithEvents DocumentDateMask As mrTextbox.mrTextbox
	Friend WithEvents RegistrationDateMask As mrTextbox.mrTextbox
	Friend WithEvents ThirdCaptionLabel As System.Windows.Forms.Label
	Friend WithEvents FourthCaptionLabel As System.Windows.Forms.Label
	Friend WithEvents DataFrame As System.Windows.Forms.GroupBox
	Friend WithEvents VatPeriodLabel As System.Windows.Forms.Label
	Friend WithEvents FifthFrame As System.Windows.Forms.GroupBox
	Friend WithEvents TwentyThirdLabel As System.Windows.Forms.Label
	Friend WithEvents DocumentTypeLabel As System.Windows.Forms.Label
	Friend WithEvents SecondFrame As System.Windows.Forms.GroupBox
	Friend WithEvents AddRecordButton As System.Windows.Forms.Button
	Friend WithEvents ProgressLabel As System.Windows.Forms.Label
	Friend WithEvents DocumentTypeText As System.Windows.Forms.Label
	Friend WithEvents VatDateText As mrTextbox.mrTextbox
	Friend WithEvents VatDescriptionText As mrTextbox.mrTextbox
	Friend WithEvents VatCodeText As mrTextbox.mrTextbox
	Friend WithEvents ProgressiveTotalLabel As System.Windows.Forms.Label
	Friend WithEvents TaxableTotalLabel As System.Windows.Forms.Label
	Friend WithEvents TaxTotalLabel As System.Windows.Forms.Label
	Friend WithEvents TwentySecondLabel As System.Windows.Forms.Label
	Friend WithEvents VatAccountFrame As System.Windows.Forms.GroupBox
	''' <summary>
	''' The two grids are separate instances, so a handler written for one fires for the other only
	''' if both appear in its Handles clause.
	''' </summary>
	Friend WithEvents AccountsGrid As UC_FLEXGRID.UC_DataGridView
	Friend WithEvents EighthPanel As System.Windows.Forms.Panel
	Friend WithEvents InstallmentsCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents InstallmentsFrame As System.Windows.Forms.GroupBox
	Friend WithEvents InstallmentHelpLabel As System.Windows.Forms.Label
	Friend WithEvents InstallmentsGrid As UC_FLEXGRID.UC_DataGridView
	Friend WithEvents DeleteButton As System.Windows.Forms.Button
	Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
	''' <summary>
	''' A status label's position on screen follows the order it is added to a strip's Items
	''' collection, not the order of these fields.
	''' </summary>
	Friend WithEvents StatusPanel1 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel2 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel3 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel4 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel5 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel6 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel7 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel8 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel9 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel10 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel11 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel12 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel13 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents StatusPanel14 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents NavigationFrame As System.Windows.Forms.GroupBox
	Friend WithEvents PreviousNumberButton As System.Windows.Forms.Button
	Friend WithEvents NextNumberButton As System.Windows.Forms.Button
	Friend WithEvents MaxLimitLabel As System.Windows.Forms.Label
#End Region

	''' <summary>
	''' Plain public fields with no property wrapper, so any code in the assembly can overwrite them
	''' without the form being notified.
	''' </summary>
	Public ProgressText As String
	Public CustomerCode As String
	Public CustomerName As String
	Public SelectedVatCode As String
	Public CustomerPostalCode As String
	Public CustomerFiscalCode As String
	''' <summary>
	''' Short holds -32768 to 32767, so assigning a larger Integer throws OverflowException under
	''' the default checked arithmetic.
	''' </summary>
	Public ClosingKeyCode As Short

	''' <summary>
	''' Both dates are kept as text, so comparing them as strings puts "10" before "9" because '1'
	''' sorts below '9'.
	''' </summary>
	Private DocumentDate As String
	Private RegistrationDate As String
	Private _previousDocumentNumber As String
	Private _pendingValue As String
	Private RecordIndex As Short
	''' <summary>
	''' Boolean fields start False when the form is created and read False until code sets them.
	''' </summary>
	Private IsLoading As Boolean
	Private IsAttachmentChanged As Boolean
	Private DefaultVatCode As String
	Private CompanyFiscalCode As String
	Private CompanyCode As String
	Private CompanyName As String
	Private DefaultVatDescription As String
	''' <summary>
	''' The rates are held as String while the amounts below are Decimal, so a rate must be
	''' converted before any Decimal calculation.
	''' </summary>
	Private DefaultVatRate As String
	Private CashVatRate As String
	Private CashVatCode As String
	Private StandardVatCode As String
	Private DeskCodeValue As String
	Private HasPendingChanges As Boolean
	Private DateCode As String
	Private ReferenceCode As String
	Private _deliveryPlace As String
	Private NumberPrefix As String
	Private _importMode As String
	Private _registerCode As String
	Private _progressiveCode As String
	''' <summary>
	''' Decimal keeps base-ten values exact: 0.1D + 0.2D equals 0.3D, which Double does not.
	''' </summary>
	Private _taxableAmount As Decimal
	Private _withholdingAmount As Decimal
End Class
End Namespace
