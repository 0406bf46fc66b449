' Declares the controls and form-level values of a Windows Forms dialog, and has no methods of its
' own. Each control sits in a Friend WithEvents field. The state is split between Public fields,
' which code holding the form can read or set, and private Dim fields that only this class sees.
' Document, registration and bank details, flags, and Decimal running totals all keep their type
' defaults until some code assigns them: Nothing for strings, False for flags and zero for
' numbers.
Imports QuickMastro.DateFormatter
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.OleDb
Imports System.Web.Services.Description
Imports QuickMastro
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.StartPanel

Namespace AccountEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' A Handles clause in this class binds to whichever control its WithEvents field holds.
    ''' Assigning a new control moves those handlers to it, and while the field is Nothing none of
    ''' them fire.
    ''' </summary>
    Friend WithEvents AttachInsertButton As System.Windows.Forms.Button
    Friend WithEvents ShowAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents EraseAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents AttachmentsFrame As System.Windows.Forms.GroupBox
    Friend WithEvents OkButton As Button
    ''' <summary>
    ''' Inside this class this field hides the CancelButton property inherited from Form, so
    ''' Me.CancelButton means this Button and not the button the form clicks when Escape is pressed.
    ''' </summary>
    Friend WithEvents CancelButton As Button
    Friend WithEvents ThirdFrame As GroupBox
    Friend WithEvents SixthLabel As Label
    Friend WithEvents DocumentTypeLabel As Label
    Friend WithEvents ProgressLabel As Label
    Friend WithEvents ProgressCountFrame As GroupBox
    ''' <summary>
    ''' Both date fields use the mrTextbox control rather than a standard TextBox.
    ''' </summary>
    Friend WithEvents DocumentDateBox As mrTextbox.mrTextbox
    Friend WithEvents RegistrationDateBox As mrTextbox.mrTextbox
    Friend WithEvents SecondLabel As Label
    Friend WithEvents FirstLabel As Label
    Friend WithEvents DateFrame As GroupBox
    Friend WithEvents DocumentTypeTitle As Label
    Friend WithEvents FifthFrame As GroupBox
    Friend WithEvents InvoiceListButton As System.Windows.Forms.Button
    Friend WithEvents UnsettledButton As Button
    Friend WithEvents InvoiceListFrame As System.Windows.Forms.GroupBox
    Friend WithEvents IncomeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OperationDescBox As mrTextbox.mrTextbox
    Friend WithEvents TenthLabel As Label
    Friend WithEvents DescriptionFrame As GroupBox
    Friend WithEvents DeleteButton As Button
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents FirstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SecondTabPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' AccountsGrid and InstallmentGrid share the UC_DataGridView type, so handlers written for one
    ''' grid's events can be shaped like the other's.
    ''' </summary>
    Friend WithEvents AccountsGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents DeferredCheckBox As CheckBox
    Friend WithEvents InstallmentFrame As GroupBox
    Friend WithEvents InstallmentHelpLabel As Label
    Friend WithEvents InstallmentGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents VatDifferenceFrame As GroupBox
    Friend WithEvents FourteenthLabel As Label
    Friend WithEvents TotalTaxLabel As Label
    Friend WithEvents SeventeenthLabel As Label
    Friend WithEvents TotalInvoiceLabel As Label
    Friend WithEvents TwelfthLabel As Label
    Friend WithEvents TotalTaxCollectedLabel As Label
    Friend WithEvents NinthLabel As Label
    Friend WithEvents TotalCollectedLabel As Label
    Friend WithEvents TopFrame As GroupBox
    Friend WithEvents BalanceHeaderLabel As Label
    Friend WithEvents SixteenthLabel As Label
    Friend WithEvents FifthLabel As Label
    Friend WithEvents ProgressDifferenceLabel As Label
    Friend WithEvents ThirdLabel As Label
    Friend WithEvents ProgressCreditLabel As Label
    Friend WithEvents ProgressDebitLabel As Label
    Friend WithEvents HelpFrame As GroupBox
    Friend WithEvents HelpLabel As Label
    Friend WithEvents AccountBalanceLabel As Label
    Friend WithEvents AccountBalanceDebitLabel As Label
    Friend WithEvents VatDifferenceButton As Button
    Friend WithEvents TotalCollectedPaidBox As mrTextbox.mrTextbox
    Friend WithEvents TotalCollectedPaidLabel As Label
    Friend WithEvents DueDateCheckBox As CheckBox
    Friend WithEvents ThirdPartyCompensationCheckBox As CheckBox
    Friend WithEvents BankButton As Button
    Friend WithEvents NewCustomerButton As Button
    ''' <summary>
    ''' This field hides the Boolean HelpButton property inherited from Form, so inside this class
    ''' the name refers to this Button, not to the title-bar help setting.
    ''' </summary>
    Friend WithEvents HelpButton As Button
    Friend WithEvents AddRecordButton As Button
    Friend WithEvents DeferredVatLabel2 As Label
    Friend WithEvents DeferredVatLabel As Label
    Friend WithEvents StatusBar As StatusStrip
    ''' <summary>
    ''' The status strip has fourteen panels, StatusPanelOne through StatusPanelFourteen, and each
    ''' one is a separate ToolStripStatusLabel field.
    ''' </summary>
    Friend WithEvents StatusPanelOne As ToolStripStatusLabel
    Friend WithEvents StatusPanelTwo As ToolStripStatusLabel
    Friend WithEvents StatusPanelThree As ToolStripStatusLabel
    Friend WithEvents StatusPanelFour As ToolStripStatusLabel
    Friend WithEvents StatusPanelFive As ToolStripStatusLabel
    Friend WithEvents StatusPanelSix As ToolStripStatusLabel
    Friend WithEvents StatusPanelSeven As ToolStripStatusLabel
    Friend WithEvents StatusPanelEight As ToolStripStatusLabel
    Friend WithEvents StatusPanelNine As ToolStripStatusLabel
    Friend WithEvents StatusPanelTen As ToolStripStatusLabel
    Friend WithEvents StatusPanelEleven As ToolStripStatusLabel
    Friend WithEvents StatusPanelTwelve As ToolStripStatusLabel
    Friend WithEvents StatusPanelThirteen As ToolStripStatusLabel
    Friend WithEvents StatusPanelFourteen As ToolStripStatusLabel
    Friend WithEvents ForwardBackFrame As GroupBox
    Friend WithEvents PreviousNumberButton As Button
    Friend WithEvents NextNumberButton As Button
    Friend WithEvents PdfButton As Button
    Friend WithEvents AddRowsButton As Button
    Friend WithEvents DuplicateRecordButton As Button
    Friend WithEvents UnlockButton As Button

#Region "VARIABILI FORM"
    ''' <summary>
    ''' Dim at class level makes a field Private. This class and its other partial parts can reach
    ''' it, but code outside cannot.
    ''' </summary>
    Dim CachedCustomerName As String
    ''' <summary>
    ''' Short covers any four-digit year, up to 32767.
    ''' </summary>
    Public DocumentYear As Short
    ''' <summary>
    ''' Public here is bounded by the Friend class, so these fields are reachable only from code in
    ''' the same assembly.
    ''' </summary>
    Public DocumentSeries As String
    ''' <summary>
    ''' Short holds -32768 to 32767. A larger Integer assigned here throws OverflowException on
    ''' conversion; a Keys value carrying the Shift bit, 65536, is one example.
    ''' </summary>
    Public CloseKeyCode As Short
    Public RegistrationSeries As String
    Public DocumentNumber As String
    Public DocumentLabel As String

    ''' <summary>
    ''' A new form starts with this and every other Boolean field False, so code that reads one
    ''' before setting it sees the unset case.
    ''' </summary>
    Public IsSettled As Boolean
    Public BankCode As String
    Public BankDescription As String
    Public BankAccount As String
    Public CurrencyCode As String
    Public SupplierName As String
    Public PaymentTerms As String
    Public PaymentMethod As String
    Public DeliveryNote As String
    ''' <summary>
    ''' As with every String field here, the value is Nothing until assigned, and calling an
    ''' instance method such as Trim on it before then throws NullReferenceException.
    ''' </summary>
    Public AccountCodePrefix As String
    Public CompanyCode As String
    Public DefaultDocumentCode As String
    Public DefaultRegistrationCode As String
    Dim LastVatCode As String
    Dim LastVatNature As String

    ''' <summary>
    ''' Starts at 0, which is also the index of a grid's first row, so the default alone cannot show
    ''' whether a row was ever chosen.
    ''' </summary>
    Dim CurrentRow As Integer
    Public IsBankTransfer As Boolean
    Dim CustomerAddress As String
    Dim AttachmentPath2 As String

    Dim IsDirty As Boolean
    Dim Currency As String
    Dim ActiveVatCode As String
    ''' <summary>
    ''' Held as text, so comparing two values uses character order rather than date order. For
    ''' example, "9" sorts after "10".
    ''' </summary>
    Dim ProtocolDate As String
    Dim AccountNumber As String
    Public IsClosing As Boolean
    Public IsFlagged As Boolean

    Dim CompanyName As String
    Dim DisplayDocumentType As String
    ''' <summary>
    ''' These three totals are separate fields, and nothing in their declarations ties TotalAmount
    ''' to TaxableAmount plus VatAmount.
    ''' </summary>
    Dim TaxableAmount As Decimal
    Dim VatAmount As Decimal
    Dim TotalAmount As Decimal

    Dim OperationCode As String
    Dim AccountCode As String
    Dim AccountDescription As String
    Dim ContraAccount As String
    Dim CostCenter As String
    Dim Beneficiary As String
    Dim ContractNumber As String
    Dim Period As String
    Dim Category As String
    Dim Description As String
    Dim PaymentCode As String
    Dim FirstSummary As String
    Dim FirstSummaryTag As String
    Dim SecondSummary As String
    Dim ReceiptNumber As String
    Dim ReceiptReference As String
    Dim SecondRowDescription As String
    Dim SecondRowTag As String

    Dim AuxiliaryText As String
    Dim AuxiliaryCode As String
    ''' <summary>
    ''' Decimal holds amounts in base ten, so adding cent values such as 0.10 and 0.20 gives exactly
    ''' 0.30 with no binary rounding drift. Every one of these totals starts at zero.
    ''' </summary>
    Dim DebitAmount, CreditAmount, CollectedAmount, PaidAmount As Decimal
    ''' <summary>
    ''' Decimal arithmetic throws OverflowException past about 7.9 × 10^28 rather than wrapping
    ''' around. Division results are rounded to at most 28 decimal places.
    ''' </summary>
    Dim BalanceAmount, PreviousBalance, CurrentBalance, DiscountAmount As Decimal
    Dim RoundingAmount As Decimal

    ''' <summary>
    ''' IsPending, HasAttachment and IsAutomatic are Public, so any code in the assembly that holds
    ''' the form can read or change them.
    ''' </summary>
    Public IsPending As Boolean
    Public HasAttachment As Boolean
    Public IsAutomatic As Boolean
#End Region

End Class
End Namespace
