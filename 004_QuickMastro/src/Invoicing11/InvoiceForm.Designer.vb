Namespace Invoicing11
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer
    Friend WithEvents MultiFrame As System.Windows.Forms.GroupBox
    Friend WithEvents MatricolaButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As Button
    Friend WithEvents AddItemButton As Button
    Friend WithEvents SortButton As Button
    Friend WithEvents InvoiceGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents GeneralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents Note1TextBox As mrTextbox.mrTextbox
    Friend WithEvents Note2TextBox As mrTextbox.mrTextbox
    Friend WithEvents Note3TextBox As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel48 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel24 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel23 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel22 As System.Windows.Forms.Label
    Friend WithEvents AnnotaPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailsTabPage As TabPage
    Friend WithEvents BodyTabControl As TabControl
    Friend WithEvents AttachInsertButton As Button
    Friend WithEvents ShowAttachmentButton As Button
    Friend WithEvents EraseAttachmentButton As Button
    Friend WithEvents AttachmentsGroup As GroupBox
    Friend WithEvents LastDocButton As Button
    Friend WithEvents ShowCustomerAttachmentButton As Button
    Friend WithEvents ExtraAccountBox As mrTextbox.mrTextbox
    Friend WithEvents IossButton As Button
    Friend WithEvents EanSearchCheckBox As CheckBox
    Friend WithEvents PriceListComboBox As ComboBox
    Friend WithEvents MapStreetButton As Button
    Friend WithEvents NewCustomerButton As Button
    Friend WithEvents ReminderButton As Button
    Friend WithEvents CustomerTextBox As mrTextbox.mrTextbox
    Friend WithEvents VatNumberBox As mrTextbox.mrTextbox
    Friend WithEvents TaxCodeBox As mrTextbox.mrTextbox
    Friend WithEvents AccountBox As mrTextbox.mrTextbox
    Friend WithEvents AddressBox0 As mrTextbox.mrTextbox
    Friend WithEvents AddressBox1 As mrTextbox.mrTextbox
    Friend WithEvents AddressBox2 As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel54 As Label
    Friend WithEvents AccountLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel13 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel14 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel11 As System.Windows.Forms.Label
    Friend WithEvents CustomerPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderTabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents RecipientComboBox As ComboBox
    Friend WithEvents ShippingMapButton As Button
    Friend WithEvents Recipient0Box As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddress0Box As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddress1Box As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddress2Box As mrTextbox.mrTextbox
    Friend WithEvents Recipient1Box As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel56 As Label
    Friend WithEvents CaptionLabel5 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel27 As System.Windows.Forms.Label
    Friend WithEvents RecipientPanel As Panel
    Friend WithEvents HeaderTabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DiscountNotAppliedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DiscountButton As System.Windows.Forms.Button
    Friend WithEvents BankAccountComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PaymentComboBox As ComboBox
    Friend WithEvents EditPaymentButton As System.Windows.Forms.Button
    Friend WithEvents PaymentCodeBox As mrTextbox.mrTextbox
    Friend WithEvents PaymentDescriptionBox As mrTextbox.mrTextbox
    Friend WithEvents DiscountRateBox As mrTextbox.mrTextbox
    Friend WithEvents MinDiscountAmountBox As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel58 As Label
    Friend WithEvents CaptionLabel57 As Label
    Friend WithEvents CaptionLabel51 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel36 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents PaymentPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderTabPage2 As TabPage
    Friend WithEvents HeaderTabControl As System.Windows.Forms.TabControl
    Friend WithEvents DefaultVatCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AgentButton As System.Windows.Forms.Button
    Friend WithEvents EditCarrierButton As System.Windows.Forms.Button
    Friend WithEvents CarrierComboBox As ComboBox
    Friend WithEvents ShipDateBox As mrTextbox.mrTextbox
    Friend WithEvents ExchangeValueBox As mrTextbox.mrTextbox
    Friend WithEvents ExchangeIsoBox As mrTextbox.mrTextbox
    Friend WithEvents DefaultVatCodeBox As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel53 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel52 As System.Windows.Forms.Label
    Friend WithEvents AgentLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel31 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel33 As System.Windows.Forms.Label
    Friend WithEvents PaymentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents NoDueRateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DueDate3CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DueDate2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DueDate1CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DueDate0CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DueDateBox0 As mrTextbox.mrTextbox
    Friend WithEvents DueDateBox1 As mrTextbox.mrTextbox
    Friend WithEvents DueDateBox2 As mrTextbox.mrTextbox
    Friend WithEvents DueDateBox3 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentDueBox0 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentDueBox1 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentDueBox2 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentDueBox3 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentRateBox0 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentRateBox1 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentRateBox2 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentRateBox3 As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel818 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel32 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel30 As System.Windows.Forms.Label
    Friend WithEvents DaysLabel3 As System.Windows.Forms.Label
    Friend WithEvents DaysLabel2 As System.Windows.Forms.Label
    Friend WithEvents DaysLabel1 As System.Windows.Forms.Label
    Friend WithEvents DaysLabel0 As System.Windows.Forms.Label
    Friend WithEvents DueDatesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DueDateChangesPaymentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MultiPriceListCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ButtonsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents NoteOption As System.Windows.Forms.RadioButton
    Friend WithEvents InvoiceOption As System.Windows.Forms.RadioButton
    Friend WithEvents CaptionLabel42 As System.Windows.Forms.Label
    Friend WithEvents RegistrationNumberLabel As System.Windows.Forms.Label
    Friend WithEvents SecondFrame As System.Windows.Forms.GroupBox
    Friend WithEvents ResumeLastInvoiceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ImportOrdersButton As System.Windows.Forms.Button
    Friend WithEvents ImportDeliveryNoteButton As System.Windows.Forms.Button
    Friend WithEvents DocumentDateBox As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel1 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel4 As System.Windows.Forms.Label
    Friend WithEvents NumberDataGroup As System.Windows.Forms.GroupBox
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
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents RoundButton As Button
    Friend WithEvents InsertInvoiceButton As Button
    Friend WithEvents PackagesCheckBox As CheckBox
    Friend WithEvents NetBox As mrTextbox.mrTextbox
    Friend WithEvents InvoiceTotalBox As mrTextbox.mrTextbox
    Friend WithEvents WithholdingBox As mrTextbox.mrTextbox
    Friend WithEvents VatBox As mrTextbox.mrTextbox
    Friend WithEvents NonTaxableBox As mrTextbox.mrTextbox
    Friend WithEvents TaxableBox As mrTextbox.mrTextbox
    Friend WithEvents CostRecoveryBox As mrTextbox.mrTextbox
    Friend WithEvents ContributionsBox As mrTextbox.mrTextbox
    Friend WithEvents TotalDiscountBox As mrTextbox.mrTextbox
    Friend WithEvents CostRecoveryTaxableBox As mrTextbox.mrTextbox
    Friend WithEvents VatSplitAlertLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel44 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel43 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel18 As System.Windows.Forms.Label
    Friend WithEvents ContributionsLabel As System.Windows.Forms.Label
    Friend WithEvents CostRecoveryLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel19 As System.Windows.Forms.Label
    Friend WithEvents WithholdingLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents VatLabel2 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel3 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel6 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel10 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel12 As System.Windows.Forms.Label
    Friend WithEvents InvoiceTotalsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TempGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents ToolStatusItem1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStatusItem4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStatusItem3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStatusItem2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents QuoteGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents OrderGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents DeleteButton As Button
    Friend WithEvents ToolsGroup As GroupBox
    Friend WithEvents SearchTabPage As TabPage
    Friend WithEvents SearchPanel As Panel
    Friend WithEvents SearchTextButton As Button
    Friend WithEvents TopRowButton As Button
    Friend WithEvents CaptionLabel7 As Label
    Friend WithEvents SearchTextBox As mrTextbox.mrTextbox
    Friend WithEvents ExpectedDeliveryBox As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel9 As System.Windows.Forms.Label
    Friend WithEvents RequestedDeliveryBox As mrTextbox.mrTextbox
    Friend WithEvents CaptionLabel8 As System.Windows.Forms.Label
    Friend WithEvents ReferenceBox As mrTextbox.mrTextbox
    Friend WithEvents DueDatesTabPage As TabPage
    Friend WithEvents CarrierTabPage As TabPage
    Friend WithEvents TextAttachmentButton As Button
    Friend WithEvents EditCustomerButton As Button
    Friend WithEvents ClearNumberButton As Button
    Public SelectedCode As String
    Private IsInitializing As Boolean
    Public AllowMultipleMatches As Boolean
    Public RowCount As Integer
    Private IsAttachmentChanged As Boolean
    Private IsCustomerChanged As Boolean
    Private IsPaymentChanged As Boolean
    Private ItemMatrix As String(,)
    Private IsGridModified As Boolean
    Private ExchangeRateText As String
    Private ExchangeIsoText As String
    Private BankCode As String
    Private AgentCode As String
    Private _paymentCount As Integer
    Private ShipTo As String
    Private _referenceCode As String
    Private ColumnCount As Short
    Public CustomerName As String
    Public CustomerAddress As String
    Public CustomerCity As String
    Public CustomerProvince As String
    Private _suppressWarnings As Boolean
    Private _defaultPaymentCode As String
    Private SelectedCarrierCode As String
    Private SelectedBankCode As String
    Private IsTaxExempt As Boolean
    Private CurrencyIso As String
    Private TotalTaxable As Decimal
    Private TotalVat As Decimal
    Private TotalWithholding As Decimal
    Private TotalDiscount As Decimal
    Private TotalNet As Decimal
    Private TotalGross As Decimal
    Private IsTotalsValid As Boolean
    Private IsDiscountApplied As Boolean
    Private ExchangeRate As Double
    Private IsSplitPayment As Boolean
    Private IsPaymentFlagged As Boolean
    Private IsDueDatesChanged As Boolean
    Private PaymentDescription As String
    Private CarrierDescription As String
    Private AgentDescription As String
    Private BankDescription As String
    Private ReferenceNumber As String
    Private IsEditing As Boolean
    Private OriginalInvoiceNumber As String
    Private DocumentNumber As String
    Private IsNew As Boolean
    Private PreviousDocumentNumber As String
    Private IsClosing As Boolean
    Private HasPendingChanges As Boolean

    Public WithEvents FlexTemp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtNumDoc As mrTextbox.mrTextbox
    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
